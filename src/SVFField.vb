' Holds the layout and formatting of one field as plain properties: position, two character
' counts, two font numbers and a point size, three text settings, direction, and mask, bold,
' italic and color values. Each property only stores and returns its private field, and no setter
' checks or links one value to another. Unset numbers read as 0, booleans as False and strings as
' Nothing.
Option Strict Off
Option Explicit On

Friend Class SVFField

  Private strName As String

  Public Property Name() As String
    Get
      Name = strName
    End Get
    Set(ByVal value As String)
      strName = Value
    End Set
  End Property

  Private dblX As Double

  Public Property X() As Double
    Get
      X = dblX
    End Get
    Set(ByVal value As Double)
      dblX = Value
    End Set
  End Property

  Private dblY As Double

  Public Property Y() As Double
    Get
      Y = dblY
    End Get
    Set(ByVal value As Double)
      dblY = Value
    End Set
  End Property

  ''' <summary>
  ''' CharCount and CharCountDisp are separate Shorts and neither setter looks at the other, so the
  ''' second count may be larger or smaller than the first.
  ''' </summary>
  Private intCharCount As Short

  Public Property CharCount() As Short
    Get
      CharCount = intCharCount
    End Get
    Set(ByVal value As Short)
      intCharCount = Value
    End Set
  End Property

  Private intCharCountDisp As Short

  Public Property CharCountDisp() As Short
    Get
      CharCountDisp = intCharCountDisp
    End Get
    Set(ByVal value As Short)
      intCharCountDisp = Value
    End Set
  End Property

  ''' <summary>
  ''' Values outside the Short range, such as 40000, fail with an overflow at the call when they are
  ''' narrowed, before this setter runs.
  ''' </summary>
  Private intFontNum As Short

  Public Property FontNum() As Short
    Get
      FontNum = intFontNum
    End Get
    Set(ByVal value As Short)
      intFontNum = Value
    End Set
  End Property

  Private intHanFontNum As Short

  Public Property HanFontNum() As Short
    Get
      HanFontNum = intHanFontNum
    End Get
    Set(ByVal value As Short)
      intHanFontNum = Value
    End Set
  End Property

  ''' <summary>
  ''' Point is a Double, so a fractional size such as 10.5 is kept without rounding.
  ''' </summary>
  Private dblPoint As Double

  Public Property Point() As Double
    Get
      Point = dblPoint
    End Get
    Set(ByVal value As Double)
      dblPoint = Value
    End Set
  End Property

  ''' <summary>
  ''' EditStyle, CalcFormula and EditFormula keep their text verbatim with no parsing, so any
  ''' formula syntax is checked only by whatever code later consumes it.
  ''' </summary>
  Private strEditStyle As String

  Public Property EditStyle() As String
    Get
      EditStyle = strEditStyle
    End Get
    Set(ByVal value As String)
      strEditStyle = Value
    End Set
  End Property

  Private strCalcFormula As String

  Public Property CalcFormula() As String
    Get
      CalcFormula = strCalcFormula
    End Get
    Set(ByVal value As String)
      strCalcFormula = Value
    End Set
  End Property

  Private strEditFormula As String

  Public Property EditFormula() As String
    Get
      EditFormula = strEditFormula
    End Get
    Set(ByVal value As String)
      strEditFormula = Value
    End Set
  End Property

  Private intDirection As Short

  Public Property Direction() As Short
    Get
      Direction = intDirection
    End Get
    Set(ByVal value As Short)
      intDirection = Value
    End Set
  End Property

  Private blnMaskFlag As Boolean

  Public Property MaskFlag() As Boolean
    Get
      MaskFlag = blnMaskFlag
    End Get
    Set(ByVal value As Boolean)
      blnMaskFlag = Value
    End Set
  End Property

  Private blnBold As Boolean

  Public Property Bold() As Boolean
    Get
      Bold = blnBold
    End Get
    Set(ByVal value As Boolean)
      blnBold = Value
    End Set
  End Property

  Private blnItalic As Boolean

  Public Property Italic() As Boolean
    Get
      Italic = blnItalic
    End Get
    Set(ByVal value As Boolean)
      blnItalic = Value
    End Set
  End Property

  ''' <summary>
  ''' Only one color value is kept per field, unlike SVFBox, which keeps separate line and paint
  ''' color indexes.
  ''' </summary>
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
