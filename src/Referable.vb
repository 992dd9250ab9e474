''' <summary>
''' An item that a join can start from or point to. X, Y, Width and Height are the box in grid units
''' that the join routes in Form1 leave and enter.
''' </summary>
Public Interface Referable
    Property Name() As String
    ReadOnly Property X() As Single
    ReadOnly Property Y() As Single
    ReadOnly Property Width() As Single
    ReadOnly Property Height() As Single
    ''' <summary>
    ''' True when joins should leave and enter through the left and right edges.
    ''' </summary>
    ReadOnly Property ArrowHorizontal() As Boolean
    ''' <summary>
    ''' True when incoming joins are spread over the edge instead of meeting at its centre.
    ''' </summary>
    ReadOnly Property Rectangular() As Boolean
    ''' <summary>
    ''' The items this one joins to.
    ''' </summary>
    ReadOnly Property References() As ArrayList
    ''' <summary>
    ''' The items that join to this one.
    ''' </summary>
    ReadOnly Property Referers() As ArrayList
    ''' <summary>
    ''' Names read from a file, turned into References by Form1.SetReferences.
    ''' </summary>
    ReadOnly Property ReferenceNames() As ArrayList
    ''' <summary>
    ''' The name Form1.FindReference finds this item by.
    ''' </summary>
    Function GetReferenceName() As String
End Interface
