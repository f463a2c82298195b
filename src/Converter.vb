' Converts the controls and printer settings of an Access report into SVF element objects: paper,
' lines, boxes, texts and fields. Each public function builds one new object from one control,
' copying Left, Top, Width and Height without any unit conversion. Property codes such as border
' style, width, alignment and colour go through the private lookup functions below. Labels and
' text boxes each have two converters, one for their content and one for their outline box, so a
' caller wanting both must call both. The lookups read colorPaletteList, fontSettingNameList and
' fontSettingHanNameList, and they only read them.
Imports Access


Friend Class Converter

  ''' <summary>
  ''' Builds the paper settings from the report's printer. The size and orientation come only from
  ''' the lookup tables in getPaperSize and getPaperDirection.
  ''' </summary>
  Public Function getSVFPaper(ByRef rpt As Report) As SVFPaper

    Dim p As New SVFPaper
    With p
      .Size = getPaperSize(rpt.Printer.PaperSize)
      .Direction = getPaperDirection(rpt.Printer.Orientation)
    End With

    Return p

  End Function

  Public Function getSVFLine(ByRef Al As Line) As SVFLine

    Dim sl As New SVFLine
    With sl
      .Name = Al.Name
      ' LineSlant picks the diagonal. With Left 100, Top 200, Width 300 and Height 50, False gives
      ' (100,200) to (400,250), top-left to bottom-right, and True gives (100,250) to (400,200),
      ' bottom-left to top-right.
      If Al.LineSlant = False Then
        .X1 = Al.Left
        .Y1 = Al.Top
        .X2 = Al.Left + Al.Width
        .Y2 = Al.Top + Al.Height
      Else
        If Al.LineSlant = True Then
          .X1 = Al.Left
          .Y1 = Al.Top + Al.Height
          .X2 = Al.Left + Al.Width
          .Y2 = Al.Top
        End If
      End If
      .LineType = getLineType(Al.BorderStyle)
      ' Width and dot width come from the same BorderWidth. Values 0 to 5 set LineWidth and keep
      ' LineWidthDot at 1, while 6 sets both to 6.
      .LineWidth = getLineWidth(Al.BorderWidth)
      .LineWidthDot = getLineWidthDot(Al.BorderWidth)
      .ColorIndexes = getColorIndexes(Al.BorderColor)
    End With

    Return sl

  End Function

  ''' <summary>
  ''' The rectangle's two corners are Left/Top and Left+Width/Top+Height. Its border style feeds
  ''' both the line type and whether the outline is drawn.
  ''' </summary>
  Public Function getSVFBox(ByRef ar As Rectangle) As SVFBox

    Dim sb As New SVFBox
    With sb

      .Name = ar.Name

      .X1 = ar.Left
      .Y1 = ar.Top
      .X2 = ar.Left + ar.Width
      .Y2 = ar.Top + ar.Height

      .LineType = getLineType(ar.BorderStyle)
      .LineWidth = getLineWidth(ar.BorderWidth)
      .LineWidthDot = getLineWidthDot(ar.BorderWidth)
      .FillingType = getFillingType(ar.BackStyle)
      .FillingOutline = getFillingOutline(ar.BorderStyle)
      .ColorIndexes = getColorIndexes(ar.BorderColor)
      .PaintColorIndexes = getColorIndexes(ar.BackColor)

    End With

    Return sb

  End Function

  Public Function getSVFText(ByRef Al As Label) As SVFText

    Dim st As New SVFText
    With st

      .Name = Al.Name

      .X = Al.Left
      .Y = Al.Top
      .Text = Al.Caption
      .FontNum = getFontNum(Al.FontName)
      .HanFontNum = getHanFontNum(Al.FontName)
      .Point = Al.FontSize
      ' The direction becomes vertical either when Vertical is set or when the label's shape
      ' suggests it; see getDirection.
      .Direction = getDirection(Al.Vertical, Al.Height, Al.Width, Al.FontSize)
      .Bold = Al.FontBold
      .Italic = Al.FontItalic
      .ColorIndexes = getColorIndexes(Al.ForeColor)

    End With

    Return st

  End Function

  ''' <summary>
  ''' Gives the label's outline and background as a box, separate from its text, using the same
  ''' mapping as getSVFBox.
  ''' </summary>
  Public Function getSVFBoxFromLabel(ByRef Al As Label) As SVFBox

    Dim sb As New SVFBox
    With sb

      .Name = Al.Name

      .X1 = Al.Left
      .Y1 = Al.Top
      .X2 = Al.Left + Al.Width
      .Y2 = Al.Top + Al.Height

      .LineType = getLineType(Al.BorderStyle)
      .LineWidth = getLineWidth(Al.BorderWidth)
      .LineWidthDot = getLineWidthDot(Al.BorderWidth)
      .FillingType = getFillingType(Al.BackStyle)
      .FillingOutline = getFillingOutline(Al.BorderStyle)
      .ColorIndexes = getColorIndexes(Al.BorderColor)
      .PaintColorIndexes = getColorIndexes(Al.BackColor)

    End With

    Return sb

  End Function

  Public Function getSVFField(ByRef at As TextBox) As SVFField

    Dim sf As New SVFField
    With sf

      .Name = at.Name

      .X = at.Left
      .Y = at.Top
      ' Both character counts come from the same width and font size, so they are always equal.
      .CharCount = getCharCount(at.Width, at.FontSize)
      .CharCountDisp = getCharCount(at.Width, at.FontSize)
      .FontNum = getFontNum(at.FontName)
      .HanFontNum = getHanFontNum(at.FontName)
      .Point = at.FontSize
      .EditStyle = getEditStyle(at.TextAlign)
      .Direction = getDirection(at.Vertical, at.Height, at.Width, at.FontSize)
      ' A text box that is not Visible is still emitted, flagged through MaskFlag.
      .MaskFlag = Not at.Visible
      .Bold = at.FontBold
      .Italic = at.FontItalic
      .ColorIndexes = getColorIndexes(at.ForeColor)

    End With

    Return sf

  End Function

  ''' <summary>
  ''' Gives the text box's outline and background as a box, independent of getSVFField.
  ''' </summary>
  Public Function getSVFBoxFromTextBox(ByRef at As TextBox) As SVFBox

    Dim sb As New SVFBox
    With sb

      .Name = at.Name

      .X1 = at.Left
      .Y1 = at.Top
      .X2 = at.Left + at.Width
      .Y2 = at.Top + at.Height

      .LineType = getLineType(at.BorderStyle)
      .LineWidth = getLineWidth(at.BorderWidth)
      .LineWidthDot = getLineWidthDot(at.BorderWidth)
      .FillingType = getFillingType(at.BackStyle)
      .FillingOutline = getFillingOutline(at.BorderStyle)
      .ColorIndexes = getColorIndexes(at.BorderColor)
      .PaintColorIndexes = getColorIndexes(at.BackColor)

    End With

    Return sb

  End Function

  '********************************************************************************
  '機能:twipをドットに変換します
  '引数:dblTwip - twipの値
  '戻値:double - ドット
  '********************************************************************************
  Private Function getDots(ByRef dblTwip As Double) As Double

    ' Converts at 400 dots per inch, so 720 twips becomes 200. The result is rounded through
    ' CShort.
    getDots = CShort(dblTwip / 1440 * 400)

  End Function

  '********************************************************************************
  '機能:twipを桁数に変換します
  '引数:dblWidth - 幅(twip) / dblFontSize - フォントサイズ
  '戻値:int - 桁数
  '********************************************************************************
  Private Function getCharCount(ByRef dblWidth As Double, ByRef dblFontSize As Double) As Integer

    ' Turns the width into points, divides by the font size and doubles the result. For example,
    ' 2880 twips at 9 pt gives 2 inches, which is 144 pt, then 16, then 32.
    getCharCount = CInt(dblWidth / 1440 * 72 / dblFontSize * 2)

  End Function

  '********************************************************************************
  '機能:ラインタイプを定数に変換します
  '引数:bytBorderStyle - 境界線スタイル
  '戻値:int - 定数
  '********************************************************************************
  Private Function getLineType(ByRef bytBorderStyle As Byte) As Integer

    ' Style 0 and any unlisted value fall back to 0, the same as solid. Styles 4 and 5 share 1.
    Select Case bytBorderStyle
      Case 1      '実線
        getLineType = 0
      Case 2      '破線
        getLineType = 3
      Case 3      '点線
        getLineType = 2
      Case 4
        getLineType = 1
      Case 5
        getLineType = 1
      Case 6
        getLineType = 4
      Case 7
        getLineType = 5
      Case Else
        getLineType = 0
    End Select

  End Function

  Private Function getLineWidth(ByRef bytBorderWidth As Byte) As Integer

    ' Any width above 6 collapses to 0.
    Select Case bytBorderWidth
      Case 0, 1, 2, 3, 4, 5
        getLineWidth = bytBorderWidth
      Case 6
        getLineWidth = 6
      Case Else
        getLineWidth = 0
    End Select

  End Function

  Private Function getLineWidthDot(ByRef bytBorderWidth As Byte) As Integer

    ' Only width 6 gives a dot width above 1.
    Select Case bytBorderWidth
      Case 0, 1, 2, 3, 4, 5
        getLineWidthDot = 1
      Case 6
        getLineWidthDot = bytBorderWidth
      Case Else
        getLineWidthDot = 1
    End Select

  End Function

  '********************************************************************************
  '機能:編集スタイルを定数に変換します
  '引数:bytTextAlign - 編集スタイル
  '戻値:int - 定数
  '********************************************************************************
  Private Function getEditStyle(ByRef bytTextAlign As Byte) As Integer

    ' Left and right swap codes here: left maps to 2 and right maps to 1.
    Select Case bytTextAlign
      Case 0 'setting
        getEditStyle = 0
      Case 1 '左寄せ
        getEditStyle = 2
      Case 2 '中央寄せ
        getEditStyle = 3
      Case 3 '右寄せ
        getEditStyle = 1
      Case 4 '両端揃え
        getEditStyle = 4
      Case Else
        getEditStyle = 0
    End Select

  End Function

  '********************************************************************************
  '機能:塗りつぶしを定数に変換します
  '引数:bytBackStyle - 塗りつぶし
  '戻値:int - 定数
  '********************************************************************************
  Private Function getFillingType(ByRef bytBackStyle As Byte) As Integer

    ' Only opaque (1) fills, with code 2. Every other value is treated as transparent.
    Select Case bytBackStyle
      Case 0   '透過
        getFillingType = 0
      Case 1   '不透過
        getFillingType = 2
      Case Else  '透過
        getFillingType = 0
    End Select

  End Function

  '********************************************************************************
  '機能:境界線あるとき描画するかを取得します
  '引数:bytBorderStyle - 境界線
  '戻値:boolean - 描画True
  '********************************************************************************
  Private Function getFillingOutline(ByRef bytBorderStyle As Byte) As Boolean

    ' The outline is drawn for every border style except 0.
    Select Case bytBorderStyle
      Case 0
        getFillingOutline = False
      Case Else
        getFillingOutline = True
    End Select

  End Function

  Private Function getDirection(ByRef blnVertical As Boolean, ByRef intHeight As Short, ByRef intWidth As Short, ByRef intFontSize As Short) As Integer

    ' A box that is not flagged Vertical still counts as vertical when it is taller than wide and
    ' taller than 1.5 lines. At 10 pt a line is 200 twips, so the threshold is 300. A box 400 high
    ' and 300 wide therefore returns 1.
    Dim blnTallerThanWide As Boolean = intHeight > intWidth
    Dim blnTallerThanLines As Boolean = intHeight > (intFontSize / 72 * 1440) * 1.5
    Select Case blnVertical Or (blnTallerThanWide And blnTallerThanLines)
      Case False
        getDirection = 0
      Case True
        getDirection = 1
    End Select

  End Function

  Private Function getText(ByRef strCaption As String, ByRef strDirection As String) As String

    Select Case strDirection
      Case 1
        getText = Replace(strCaption, "  ", " ")
      Case Else
        getText = strCaption
    End Select

  End Function

  Private Function getColorIndexes(ByRef lngColor As Integer) As Integer

    ' Searches the 16 palette entries in order and returns a 1-based position, so the first match
    ' wins. An unknown colour gives 0.
    For i As Integer = 0 To 15

      If colorPaletteList(i) = lngColor Then
        Return i + 1
      End If

    Next

    Return 0

  End Function

  Private Function getFontNum(ByRef strFontName As String) As Integer

    Dim i As Integer
    Dim blnValue As Boolean = False
    ' Compares names case-sensitively with entries 1 to 15. A match at position i returns i-1, so
    ' a match at 3 gives 2. A match at 1 and no match both give 0.
    For i = 1 To 15
      If StrComp(fontSettingNameList(i), strFontName) = 0 Then
        blnValue = True
        Exit For
      End If
    Next i
    Select Case blnValue
      Case False
        i = 0
      Case True
        i = i - 1
    End Select
    Return i

  End Function

  Private Function getHanFontNum(ByRef strFontName As String) As Integer

    Dim i As Integer
    Dim blnValue As Boolean = False
    ' Works the same way as getFontNum, but against the list of han font names.
    For i = 1 To 15
      If StrComp(fontSettingHanNameList(i), strFontName) = 0 Then
        blnValue = True
        Exit For
      End If
    Next i
    Select Case blnValue
      Case False
        i = 0
      Case True
        i = i - 1
    End Select
    Return i

  End Function

  '********************************************************************************
  '機能:Access => サイズ値へ
  '引数:AcPrintPaperSize
  '戻値:Integer
  '********************************************************************************
  Private Function getPaperSize(ByRef Size As AcPrintPaperSize) As Integer

    ' Any paper size not listed falls back to 2, the same code as A4.
    Select Case Size
      Case AcPrintPaperSize.acPRPSLetter
        Return 6
      Case AcPrintPaperSize.acPRPSA3
        Return 3
      Case AcPrintPaperSize.acPRPSA4
        Return 2
      Case AcPrintPaperSize.acPRPSA5
        Return 1
      Case AcPrintPaperSize.acPRPSB4
        Return 5
      Case AcPrintPaperSize.acPRPSB5
        Return 4
      Case Else
        Return 2
    End Select

  End Function

  '********************************************************************************
  '機能:Access => 縦横方向へ
  '引数:AcPrintOrientation
  '戻値:Integer
  '********************************************************************************
  Private Function getPaperDirection(ByRef ori As AcPrintOrientation) As Integer


    ' Portrait maps to 1 and landscape maps to 0.
    Select Case ori
      Case AcPrintOrientation.acPRORPortrait
        Return 1
      Case AcPrintOrientation.acPRORLandscape
        Return 0
    End Select

  End Function

End Class
