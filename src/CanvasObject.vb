''' <summary>
''' Anything that is drawn on the canvas and kept in Form1.objects. Positions are in grid units.
''' </summary>
Public Interface CanvasObject
    Sub Paint(ByVal g As Graphics, ByVal unitSize As Rectangle, ByVal backing As Boolean, ByVal clip As Rectangle)
    ''' <summary>
    ''' Returns -1 for a miss, otherwise 0 or above (a table gives the row that was hit).
    ''' </summary>
    Function checkClick(ByVal unitSize As Rectangle, ByVal globalX As Integer, ByVal globalY As Integer) As Integer
    Property x() As Single
    Property y() As Single
    ReadOnly Property MessageName() As String
    Property Name() As String
End Interface
