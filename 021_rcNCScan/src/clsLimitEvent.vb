''' <summary>
''' Holds one out-of-limit finding: the code file and line where an axis value broke its limit, the
''' axis letter, the value, both limits and the job name; clsLimitEvents builds these from the
''' checks in clsNCScan.
''' </summary>
Public Class clsLimitEvent

    ''' <summary>
    ''' Receives -999999 when the scan checked only the upper limit.
    ''' </summary>
    Public Property AxisLowerLimt() As Double
        Get
            AxisLowerLimt = mvarAxisLowerLimt
        End Get
        Set(ByVal Value As Double)
            mvarAxisLowerLimt = Value
        End Set
    End Property

    ''' <summary>
    ''' Receives -999999 when the scan checked only the lower limit.
    ''' </summary>
    Public Property AxisUpperLimit() As Double
        Get
            AxisUpperLimit = mvarAxisUpperLimit
        End Get
        Set(ByVal Value As Double)
            mvarAxisUpperLimit = Value
        End Set
    End Property
    Public Property AxisValue() As Double
        Get
            AxisValue = mvarAxisValue
        End Get
        Set(ByVal Value As Double)
            mvarAxisValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Set to "X", "Y" or "Z" by the scanner.
    ''' </summary>
    Public Property Axis() As String
        Get
            Axis = mvarAxis
        End Get
        Set(ByVal Value As String)
            mvarAxis = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as Integer, so line numbers above 32767 are held too.
    ''' </summary>
    Public Property LineNumber() As Integer
        Get
            LineNumber = mvarLineNumber
        End Get
        Set(ByVal Value As Integer)
            mvarLineNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the code file path as the scanner built it, the list's folder plus the file name.
    ''' </summary>
    Public Property NCCodeFile() As String
        Get
            NCCodeFile = mvarNCCodeFile
        End Get
        Set(ByVal Value As String)
            mvarNCCodeFile = Value
        End Set
    End Property

    ''' <summary>
    ''' Carries the job name passed to the scan; it is empty when Add is called without one.
    ''' </summary>
    Public Property JobName() As String
        Get
            JobName = mvarJobName
        End Get
        Set(ByVal Value As String)
            mvarJobName = Value
        End Set
    End Property

    Private mvarNCCodeFile As String
    Private mvarLineNumber As Integer
    Private mvarAxis As String
    Private mvarAxisValue As Double
    Private mvarAxisUpperLimit As Double
    Private mvarAxisLowerLimt As Double
    Private mvarJobName As String
End Class
