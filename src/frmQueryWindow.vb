Option Strict On
Option Explicit On

Imports System.IO

Public Class frmQueryWindow

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Dim filePath As String = ""

    Public Sub Display(ByVal query As String, ByVal ownerF As Form1)
        txtQuery.Text = query
        ' Places the caret at the start so the script does not show as selected.
        txtQuery.Select(0, 0)
        Me.Owner = ownerF
        Me.ShowDialog()
    End Sub

    Private Sub fmSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fmSaveAs.Click
        SaveAs()
    End Sub

    Public Sub SaveAs()
        'saves the current query to a new location
        ' A cancelled dialog or an empty file name means no file was chosen.
        If SFD.ShowDialog() = DialogResult.OK AndAlso SFD.FileName.Length > 0 Then
            SaveFile(SFD.FileName)
            ' Later Save clicks write here without prompting.
            filePath = SFD.FileName
        End If
    End Sub

    Public Sub SaveFile(ByVal fPath As String)
        'saves the query to the specified path
        Dim sw As StreamWriter
        Try
            sw = New StreamWriter(fPath)
            sw.Write(txtQuery.Text)
            sw.Close()
        Catch
            MsgBox("The save failed, due to the following error:" & vbNewLine & _
                Err.Description, MsgBoxStyle.Critical, "Save Failed")
            ' sw is still Nothing when the StreamWriter constructor threw.
            If Not sw Is Nothing Then sw.Close()
        End Try
    End Sub

    Private Sub fmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fmSave.Click
        'saves the current query to the current location (or a new one if neccesary)
        If filePath.Length > 0 Then
            ' Overwrites the existing file without asking.
            SaveFile(filePath)
        Else
            SaveAs()
        End If
    End Sub

    Private Sub emSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles emSelectAll.Click
        txtQuery.SelectAll()
    End Sub

    Private Sub emCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles emCopy.Click
        If txtQuery.SelectionLength > 0 Then
            ' Nothing is copied when there is no selection, so the clipboard keeps its contents.
            System.Windows.Forms.Clipboard.SetDataObject(txtQuery.SelectedText)
        End If
    End Sub

    Private Sub em_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles em.Popup
        emCopy.Enabled = txtQuery.SelectionLength > 0
    End Sub
End Class
