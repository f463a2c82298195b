Imports System.Xml.Linq

''' <summary>
''' The rules that 作成 rests on: section tops and heights, paper height and detail rows, the
''' settings read at start, and Converter's mappings.
''' </summary>
Public Class RuleTests
    ''' <summary>
    ''' Returns every text element of the page's svg, in document order.
    ''' </summary>
    Private Shared Function Texts(pxd As String) As List(Of XElement)
        Return XDocument.Parse(pxd).Root.Element("page").Element("svg").Elements("text").ToList()
    End Function

    ''' <summary>
    ''' Matches the caption exactly, so S0 does not pick up S01 or S011.
    ''' </summary>
    Private Shared Function Tops(pxd As String, caption As String) As Integer()
        Return Texts(pxd).Where(Function(t) t.Value = caption).Select(Function(t) CInt(t.@y)).ToArray()
    End Function

    <Fact>
    Public Sub Sections_stack_from_the_top_margin_and_a_missing_section_counts_as_zero()
        ' One label for each section, captioned S plus its index and listed out of index order.
        ' The second report below has no Section elements at all.
        Dim labels = String.Join("", {1, 3, 0, 2, 4}.Select(Function(s) "<Label Name=""L" & s & """ Caption=""S" & s & """ Section=""" & s & """/>"))
        Dim db As New TestDatabase(
            TestDatabase.Report("全部", FormTests.Printer & labels &
                "<Section Index=""0"" Height=""1000""/><Section Index=""1"" Height=""300""/><Section Index=""2"" Height=""200""/><Section Index=""3"" Height=""500""/><Section Index=""4"" Height=""400""/>"),
            TestDatabase.Report("詳細なし", FormTests.Printer & labels))
        ' Tops are twips × 254 / 1440. S1 sits on the 1440 top margin, giving 254. S3 comes after
        ' the 300 report header, 1740 → 307. S0 starts at 2240 → 395.
        Dim pxd = db.Convert("全部")
        ' 上余白 1440、報告書ヘッダ 300、ページヘッダ 500、詳細は残り 12558 を 1000 ずつ 12 行、その下にフッタ
        Assert.Equal({254}, Tops(pxd, "S1"))
        Assert.Equal({307}, Tops(pxd, "S3"))
        ' (0) takes only the first detail row. In later rows the caption carries the row number,
        ' so row 1, S01, is at 3240 → 572, and row 11, S011, is the last.
        Assert.Equal(395, Tops(pxd, "S0")(0))
        Assert.Equal({572}, Tops(pxd, "S01"))
        Assert.Single(Tops(pxd, "S011"))
        Assert.Empty(Tops(pxd, "S012"))
        ' The report footer starts below the whole 12558 detail space, not below the rows: 2240 +
        ' 12558 = 14798 → 2610. The page footer follows 200 later at 14998 → 2646, which also
        ' equals 16838 − 1440 − 400.
        Assert.Equal({2610}, Tops(pxd, "S2"))
        Assert.Equal({2646}, Tops(pxd, "S4"))

        ' Without sections every height is zero. S0 sits on the top margin, S4 sits at 16838 −
        ' 1440 = 15398 → 2716, and a zero-height detail gives no repeated rows.
        pxd = db.Convert("詳細なし")
        Assert.Equal({254}, Tops(pxd, "S0"))
        Assert.Equal({2716}, Tops(pxd, "S4"))
        Assert.Empty(Tops(pxd, "S01"))
    End Sub

    ''' <summary>
    ''' Expected rows are (paper height − 2880) \ 1000: A4 (9) at 16838 gives 13, A3 (8) at 23811
    ''' gives 20, and Letter (1) at 15840 gives 12. The 9 rows for size 99 in landscape match A4's
    ''' short side of 11906.
    ''' </summary>
    <Theory>
    <InlineData(9, 1, 13, "portrait")>
    <InlineData(8, 1, 20, "portrait")>
    <InlineData(1, 1, 12, "portrait")>
    <InlineData(99, 2, 9, "landscape")>
    Public Sub Paper_height_sets_the_detail_rows(paperSize As Integer, orientation As Integer, rows As Integer, direction As String)
        Dim db As New TestDatabase(TestDatabase.Report("用紙",
            "<Printer PaperSize=""" & paperSize & """ Orientation=""" & orientation & """ TopMargin=""1440"" BottomMargin=""1440""/>" &
            "<Section Index=""0"" Height=""1000""/><TextBox Name=""明細"" Section=""0"" Width=""1000"" FontSize=""10""/>"))
        Dim pxd = db.Convert("用紙")
        Assert.Equal(rows, Tops(pxd, "明細").Length)
        Assert.Equal(direction, XDocument.Parse(pxd).Root.@orientation)
    End Sub

    <Fact>
    Public Sub Settings_are_read_at_start()
        Using TestDatabase.Shown()
            ' VB's RGB puts red in the low byte, so RGB(255, 0, 0) is 255 and &H800000 is a dark
            ' blue.
            Assert.Equal(RGB(255, 0, 0), PublicVariables.colorPaletteList(12))
            Assert.Equal(&H800000, PublicVariables.colorPaletteList(1))
            Assert.Equal(&H800000, PublicVariables.defaultColorsList(1))
            Assert.Equal(&HFFFF, PublicVariables.defaultColorsList(14))
            Assert.Equal("ＭＳ ゴシック", PublicVariables.fontSettingNameList(2))
            Assert.Equal("ＭＳ 明朝", PublicVariables.fontSettingHanNameList(1))
        End Using
    End Sub

    <Fact>
    Public Sub Converter_maps_Access_properties()
        Dim db As New TestDatabase(TestDatabase.Report("変換",
            "<Printer PaperSize=""12"" Orientation=""1""/>" &
            "<Line Name=""斜線"" Left=""100"" Top=""200"" Width=""1000"" Height=""500"" LineSlant=""True"" BorderStyle=""3""/>" &
            "<TextBox Name=""金額"" Width=""2880"" FontSize=""10"" TextAlign=""3"" ForeColor=""255"" FontName=""ＭＳ ゴシック""/>" &
            "<Rectangle Name=""塗り"" BackStyle=""1"" BackColor=""255""/>" &
            "<Label Name=""縦書き"" Width=""300"" Height=""2000"" FontSize=""10""/>"))
        Using TestDatabase.Shown()
            Dim access = UpgradeSupport.AccessApplication_definst
            ' The report is imported and opened in design view so that its controls can be handed
            ' to Converter directly.
            access.DoCmd.TransferDatabase(Global.Access.AcDataTransferType.acImport, "Microsoft Access", db.FileName, Global.Access.AcObjectType.acReport, "変換", "変換")
            access.DoCmd.OpenReport("変換", Global.Access.AcView.acViewDesign)
            Dim rpt = access.Reports("変換")
            Dim conv As New Converter

            ' Coordinates stay in twips here. The slanted line runs from bottom-left (100, 200 +
            ' 500) to top-right (1100, 200), and BorderStyle 3 is expected as LineType 2.
            Dim line = conv.getSVFLine(CType(rpt.Controls("斜線"), Global.Access.Line))
            Assert.Equal({100.0, 700.0, 1100.0, 200.0}, {line.X1, line.Y1, line.X2, line.Y2})
            Assert.Equal(2S, line.LineType)

            ' TextAlign 3 (right) is expected as EditStyle "1" with MaskFlag set. ForeColor 255 is
            ' the red that the palette holds at 12, and the expected index is 13.
            Dim field = conv.getSVFField(CType(rpt.Controls("金額"), Global.Access.TextBox))
            Assert.Equal(29S, field.CharCount)
            Assert.Equal("1", field.EditStyle)
            Assert.True(field.MaskFlag)
            Assert.Equal(13, field.ColorIndexes)
            Assert.Equal(1S, field.FontNum)

            ' BackStyle 1 fills the box, expected as FillingType 2 with no outline, and red is
            ' again index 13.
            Dim box = conv.getSVFBox(CType(rpt.Controls("塗り"), Global.Access.Rectangle))
            Assert.Equal(2S, box.FillingType)
            Assert.False(box.FillingOutline)
            Assert.Equal(13, box.PaintColorIndexes)

            ' A label taller than it is wide, 300 by 2000, is expected as Direction 1.
            Assert.Equal(1S, conv.getSVFText(CType(rpt.Controls("縦書き"), Global.Access.Label)).Direction)

            ' Access PaperSize 12 (B4) with Orientation 1 is expected as Size 5 and Direction 1.
            Dim paper = conv.getSVFPaper(rpt)
            Assert.Equal({5S, 1S}, {paper.Size, paper.Direction})
            ' Closing without saving leaves the imported report unchanged for later tests.
            access.DoCmd.Close(Global.Access.AcObjectType.acReport, "変換", Global.Access.AcCloseSave.acSaveNo)
        End Using
    End Sub
End Class
