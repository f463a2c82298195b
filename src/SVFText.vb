' Holds one piece of fixed text as plain properties: name, position, the text itself, two font
' numbers, point size, direction, bold, italic and a color index. Each property only stores and
' returns its private field, so the text is kept verbatim, including spaces and line breaks.
' Unlike SVFField, it has no character counts, formulas or mask flag.
Option Strict Off
Option Explicit On

Friend Class SVFText

  Private strName As String

  Public Property Name() As String
    Get
      Name = strName
    End Get
    Set(ByVal value As String)
      strName = value
    End Set
  End Property

  Private dblX As Double

  Public Property X() As Double
    Get
      X = dblX
    End Get
    Set(ByVal value As Double)
      dblX = value
    End Set
  End Property

  Private dblY As Double

  Public Property Y() As Double
    Get
      Y = dblY
    End Get
    Set(ByVal value As Double)
      dblY = value
    End Set
  End Property

  ''' <summary>
  ''' The Text property is Nothing until it is set, so code that reads its length or calls string
  ''' methods on it must handle Nothing first.
  ''' </summary>
  Private strText As String

  Public Property Text() As String
    Get
      Text = strText
    End Get
    Set(ByVal value As String)
      strText = value
    End Set
  End Property

  Private intFontNum As Short

  Public Property FontNum() As Short
    Get
      FontNum = intFontNum
    End Get
    Set(ByVal value As Short)
      intFontNum = value
    End Set
  End Property

  Private intHanFontNum As Short

  Public Property HanFontNum() As Short
    Get
      HanFontNum = intHanFontNum
    End Get
    Set(ByVal value As Short)
      intHanFontNum = value
    End Set
  End Property

  Private dblPoint As Double

  Public Property Point() As Double
    Get
      Point = dblPoint
    End Get
    Set(ByVal value As Double)
      dblPoint = value
    End Set
  End Property

  ''' <summary>
  ''' Direction is a Short stored unchecked, so any value from -32768 to 32767 is accepted.
  ''' </summary>
  Private intDirection As Short

  Public Property Direction() As Short
    Get
      Direction = intDirection
    End Get
    Set(ByVal value As Short)
      intDirection = value
    End Set
  End Property

  Private blnBold As Boolean

  Public Property Bold() As Boolean
    Get
      Bold = blnBold
    End Get
    Set(ByVal value As Boolean)
      blnBold = value
    End Set
  End Property

  Private blnItalic As Boolean

  Public Property Italic() As Boolean
    Get
      Italic = blnItalic
    End Get
    Set(ByVal value As Boolean)
      blnItalic = value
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
