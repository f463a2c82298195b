' Holds one straight line as plain properties: a name, two end points, a line type, two width
' values and a color index. Each property only stores and returns its private field, with no
' checks. Nothing orders or validates the end points, so a zero-length line or reversed ends are
' kept as given.
Option Strict Off
Option Explicit On

Friend Class SVFLine

  Private strName As String

  Public Property Name() As String
    Get
      Name = strName
    End Get
    Set(ByVal value As String)
      strName = Value
    End Set
  End Property

  ''' <summary>
  ''' The two end points are independent Doubles, so a line from (5, 0) to (0, 0) is stored as is
  ''' rather than swapped.
  ''' </summary>
  Private dblX1 As Double

  Public Property X1() As Double
    Get
      X1 = dblX1
    End Get
    Set(ByVal value As Double)
      dblX1 = Value
    End Set
  End Property

  Private dblY1 As Double

  Public Property Y1() As Double
    Get
      Y1 = dblY1
    End Get
    Set(ByVal value As Double)
      dblY1 = Value
    End Set
  End Property

  Private dblX2 As Double

  Public Property X2() As Double
    Get
      X2 = dblX2
    End Get
    Set(ByVal value As Double)
      dblX2 = Value
    End Set
  End Property

  Private dblY2 As Double

  Public Property Y2() As Double
    Get
      Y2 = dblY2
    End Get
    Set(ByVal value As Double)
      dblY2 = Value
    End Set
  End Property

  ''' <summary>
  ''' LineWidth and LineWidthDot are separate Shorts, and setting one leaves the other unchanged.
  ''' </summary>
  Private intLineType As Short

  Public Property LineType() As Short
    Get
      LineType = intLineType
    End Get
    Set(ByVal value As Short)
      intLineType = Value
    End Set
  End Property

  Private intLineWidth As Short

  Public Property LineWidth() As Short
    Get
      LineWidth = intLineWidth
    End Get
    Set(ByVal value As Short)
      intLineWidth = Value
    End Set
  End Property

  Private intLineWidthDot As Short

  Public Property LineWidthDot() As Short
    Get
      LineWidthDot = intLineWidthDot
    End Get
    Set(ByVal value As Short)
      intLineWidthDot = Value
    End Set
  End Property

  Private lngColorIndexes As Integer

  Public Property ColorIndexes() As Integer
    Get
      ColorIndexes = lngColorIndexes
    End Get
    Set(ByVal value As Integer)
      lngColorIndexes = Value
    End Set
  End Property

End Class
