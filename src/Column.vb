''' <summary>
''' One column of a table. It is drawn as a row of its owner, which also gives its place on the
''' canvas, and a join can start from it or point to it.
''' </summary>
Public Class Column
    Implements Referable, IComparable
    Public owner As Table
    Public [type] As String
    Public PK, FK, NotNull, UniqueValues As Boolean
    ''' <summary>
    ''' The 1-based row in the owner's box, written by Table.Paint.
    ''' </summary>
    Public position As Integer
    Private lName As String
    Private lReferers, lReferences, lReferenceNames As New ArrayList

    Public Sub New(ByVal owner As Table, ByVal name As String, ByVal [type] As String, ByVal pk As Boolean, ByVal fk As Boolean, ByVal notNull As Boolean, ByVal unique As Boolean)
        Me.owner = owner
        Me.Name = name
        Me.type = [type]
        Me.PK = pk
        Me.FK = fk
        Me.NotNull = notNull
        Me.UniqueValues = unique
    End Sub

    Public Property Name() As String Implements Referable.Name
        Get
            Return lName
        End Get
        Set(ByVal Value As String)
            ' Written unquoted into the script, as a table's name is.
            lName = Table.SafeName(Value)
        End Set
    End Property

    ''' <summary>
    ''' Primary key columns come first, then columns by name.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim c As Column = obj
        If PK <> c.PK Then Return IIf(PK, -1, 1)
        Return String.Compare(Name, c.Name)
    End Function

    Public Function GetReferenceName() As String Implements Referable.GetReferenceName
        ' Form1.FindReference splits this at the dot.
        Return owner.Name & "." & Name
    End Function

    Public ReadOnly Property X() As Single Implements Referable.X
        Get
            Return owner.x
        End Get
    End Property

    Public ReadOnly Property Y() As Single Implements Referable.Y
        Get
            Return owner.y + position
        End Get
    End Property

    Public ReadOnly Property Width() As Single Implements Referable.Width
        Get
            Return owner.width
        End Get
    End Property

    Public ReadOnly Property Height() As Single Implements Referable.Height
        Get
            Return 1
        End Get
    End Property

    Public ReadOnly Property ArrowHorizontal() As Boolean Implements Referable.ArrowHorizontal
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Rectangular() As Boolean Implements Referable.Rectangular
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property References() As ArrayList Implements Referable.References
        Get
            Return lReferences
        End Get
    End Property

    Public ReadOnly Property Referers() As ArrayList Implements Referable.Referers
        Get
            Return lReferers
        End Get
    End Property

    Public ReadOnly Property ReferenceNames() As ArrayList Implements Referable.ReferenceNames
        Get
            Return lReferenceNames
        End Get
    End Property
End Class
