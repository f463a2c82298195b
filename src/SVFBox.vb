' Holds the settings of one box as plain properties: two corner coordinates, line type and widths,
' filling type and outline flag, and two color index values. Each property only stores and returns
' its private field, with no checks or side effects. Fields that are never set read as 0, False
' or, for Name, Nothing, so code that fills an instance must set every value it relies on.
Option Strict Off
Option Explicit On

Friend Class SVFBox

  Private strName As String

  Public Property Name() As String
    Get
      ' Assigning to the property name sets the getter's return value, the same as Return strName.
      Name = strName
    End Get
    Set(ByVal value As String)
      strName = Value
    End Set
  End Property

  ''' <summary>
  ''' X1/Y1 and X2/Y2 are stored exactly as given and nothing orders them, so X2 may be smaller than
  ''' X1 and any normalizing falls to the reader.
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
  ''' For the Short fields under Option Strict Off, an Integer argument above 32767, such as 40000,
  ''' is narrowed at the call and throws OverflowException before the setter runs.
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

  Private intFillingType As Short

  Public Property FillingType() As Short
    Get
      FillingType = intFillingType
    End Get
    Set(ByVal value As Short)
      intFillingType = Value
    End Set
  End Property

  Private blnFillingOutline As Boolean

  Public Property FillingOutline() As Boolean
    Get
      FillingOutline = blnFillingOutline
    End Get
    Set(ByVal value As Boolean)
      blnFillingOutline = Value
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

  ''' <summary>
  ''' This field is stored independently of ColorIndexes, so setting one never changes the other.
  ''' </summary>
  Private lngPaintColorIndexes As Integer

  Public Property PaintColorIndexes() As Integer
    Get
      PaintColorIndexes = lngPaintColorIndexes
    End Get
    Set(ByVal value As Integer)
      lngPaintColorIndexes = Value
    End Set
  End Property

End Class
