''' <summary>
''' One problem found before export. Items are ordered by severity so that Critical entries sort
''' first.
''' </summary>
Public Class SchemaScriptError : Implements IComparable
    Public Enum E_ERROR_TYPE
        Other = 0
        BadReference = 1
        ElementLoss = 2
    End Enum

    Public Enum E_SEVERITY
        Information = 0
        Warning = 1
        Critical = 2
    End Enum

    ''' <summary>
    ''' The shorter constructors leave severity at Warning and the error type at Other, its zero
    ''' value.
    ''' </summary>
    Private level As E_SEVERITY = E_SEVERITY.Warning
    Private probType As E_ERROR_TYPE
    Private desc As String

    ''' <summary>
    ''' Initializes a new instance of SchemaScriptError()
    ''' </summary>
    ''' <param name="description">Description of the error</param>
    ''' <param name="severityLevel">Severity of the error</param>
    ''' <param name="errType">Type of SchemaScriptError</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal description As String, ByVal severityLevel As E_SEVERITY, ByVal errType As E_ERROR_TYPE)
        Me.probType = errType
        Me.desc = description
        Me.level = severityLevel
    End Sub

    ''' <summary>
    ''' Initializes a new instance of SchemaScriptError()
    ''' </summary>
    ''' <param name="description">Description of the error</param>
    ''' <param name="severityLevel">Severity of the error</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal description As String, ByVal severityLevel As E_SEVERITY)
        Me.desc = description
        Me.level = severityLevel
    End Sub

    ''' <summary>
    ''' Initializes a new instance of SchemaScriptError()
    ''' </summary>
    ''' <param name="description">Description of the error</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal description As String)
        Me.desc = description
    End Sub

    ''' <summary>
    ''' initializes a new instance of SchemaScriptError()
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        desc = "Unknown problem"
    End Sub

    Public Property Description() As String
        Get
            Return desc
        End Get
        Set(ByVal Value As String)
            desc = Value
        End Set
    End Property

    Public Property Severity() As E_SEVERITY
        Get
            Return level
        End Get
        Set(ByVal Value As E_SEVERITY)
            level = Value
        End Set
    End Property

    Public Property ErrorType() As E_ERROR_TYPE
        Get
            Return probType
        End Get
        Set(ByVal Value As E_ERROR_TYPE)
            probType = Value
        End Set
    End Property

    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        ' Any object that is not a SchemaScriptError compares as equal.
        If Not TypeOf obj Is SchemaScriptError Then Return 0
        Dim SSE As SchemaScriptError
        SSE = obj
        ' The other item is compared to this one, which reverses the natural order. ArrayList.Sort
        ' therefore puts Critical before Warning before Information.
        Return SSE.Severity().CompareTo(Severity)
    End Function
End Class
