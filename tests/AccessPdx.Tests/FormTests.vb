Imports System.Xml.Linq

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The window's jobs, through Form1 as the program joins it: start, レポート取得, 作成, 終了.
''' </summary>
Public Class FormTests
    ''' <summary>
    ''' Margins are in twips, 1440 to the inch, and PaperSize 9 is A4 (16838 twips high) with
    ''' Orientation 1 for portrait. With the 500-twip sections 3 and 4 below, 16838 − 2880 − 1000
    ''' leaves 12958 twips, room for the 12 detail rows of 1000 that the conversion test expects.
    ''' </summary>
    Friend Const Printer As String = "<Printer PaperSize=""9"" Orientation=""1"" TopMargin=""1440"" BottomMargin=""1440"" LeftMargin=""720""/>"
    ''' <summary>
    ''' Access numbers its sections this way: 0 is the detail, 3 the page header and 4 the page
    ''' footer.
    ''' </summary>
    Friend Const Sections As String = "<Section Index=""0"" Height=""1000""/><Section Index=""3"" Height=""500""/><Section Index=""4"" Height=""500""/>"
    ''' <summary>
    ''' The &amp;amp; is XML escaping, so the label's caption is 請求書 R&amp;D. The CommandButton is
    ''' expected to be reported as a control that cannot be converted.
    ''' </summary>
    Friend Const Controls As String =
        "<Label Name=""見出し"" Caption=""請求書 R&amp;D"" Section=""3"" Left=""200"" Top=""100"" Width=""2880"" Height=""400"" FontName=""ＭＳ ゴシック"" FontSize=""12"" TextAlign=""2""/>" &
        "<TextBox Name=""品名"" Section=""0"" Left=""200"" Top=""100"" Width=""2880"" Height=""300"" BorderStyle=""1"" FontName=""ＭＳ 明朝"" FontSize=""10""/>" &
        "<Line Name=""罫線"" Section=""3"" Left=""0"" Top=""450"" Width=""10000"" Height=""0"" BorderStyle=""2""/>" &
        "<Rectangle Name=""枠"" Section=""4"" Left=""0"" Top=""0"" Width=""1000"" Height=""400"" BorderStyle=""1""/>" &
        "<CommandButton Name=""印刷"" Section=""0""/>"

    <Fact>
    Public Sub Starts_with_its_resources_and_controls()
        Using form = TestDatabase.Shown()
            Assert.Equal(New Drawing.Size(190, 37), form.Picture1.BackgroundImage.Size)
            ' The stub stores OcxState without reading it, so this only shows that the form's
            ' resources supplied one.
            Assert.NotNull(form.dlgCommonDialog.OcxState)
            ' Opt must hand back the very buttons that were registered under indexes 0 and 1.
            Assert.Same(form._Opt_0, form.Opt(0))
            Assert.Same(form._Opt_1, form.Opt(1))
            Assert.Equal("レポート取得", form.Command2.Text)
            ' 作成 stays disabled until a fetch has imported at least one report.
            Assert.False(form.cmdConvert.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Fetch_imports_both_reports_and_a_cancelled_dialog_changes_nothing()
        Dim db As New TestDatabase(TestDatabase.Report("請求書", Printer), TestDatabase.Report("納品書", Printer))
        Using form = TestDatabase.Shown()
            ' Given Nothing, PickedFile leaves FileName at its initial empty string, as a
            ' cancelled dialog would.
            TestDatabase.Fetch(form, Nothing)
            Assert.Equal("", form.Text1.Text)
            Assert.Empty(form.lstMessage.Items)
            Assert.False(form.cmdConvert.Enabled)

            TestDatabase.Fetch(form, db.FileName)
            Assert.Equal(db.FileName, form.Text1.Text)
            Assert.Equal(2, form.lstMessage.Items.Count)
            Assert.EndsWith("【請求書】 レポートをインポートしました。", CStr(form.lstMessage.Items(0)))
            Assert.EndsWith("【納品書】 レポートをインポートしました。", CStr(form.lstMessage.Items(1)))
            ' reportList keeps the reports in the order the database lists them.
            Assert.Equal({"請求書", "納品書"}, PublicVariables.reportList)
            Assert.True(form.cmdConvert.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Convert_writes_pxd_and_java_of_every_control()
        Dim db As New TestDatabase(TestDatabase.Report("請求書", Printer & Sections & Controls))
        Dim messages As New List(Of String)
        Dim pxd = db.Convert("請求書", , messages)
        Dim svg = XDocument.Parse(pxd).Root.Element("page").Element("svg")
        Dim texts = svg.Elements("text").ToList()

        Assert.Equal("portrait", XDocument.Parse(pxd).Root.@orientation)
        Assert.Equal("請求書 R&D", texts(0).Value)
        ' 詳細セクションのテキストボックスは 12 行分繰り返す（A4 縦）
        Assert.Equal(12, texts.Where(Function(t) t.Value = "品名").Count())
        ' The one extra rect is the Rectangle 枠. The other 12 are text box borders, one for each
        ' detail row.
        Assert.Equal(12, svg.Elements("rect").Count() - 1)
        ' 枠線は位置と大きさを持つ：テキストボックス 12 行分と矩形
        Assert.Equal(12, svg.Elements("rect").Where(Function(r) r.@x = "162" AndAlso r.@width = "508" AndAlso r.@height = "53" AndAlso r.@fill = "none").Count())
        ' The last rect is 枠 at the left margin: 720 gives 127, a width of 1000 gives 176.4 → 176,
        ' and a height of 400 gives 70.6 → 71.
        Assert.Equal("127,176,71", String.Join(",", svg.Elements("rect").Last().@x, svg.Elements("rect").Last().@width, svg.Elements("rect").Last().@height))
        ' The Line's BorderStyle 2 is expected as a dashed stroke.
        Assert.Equal("30,30", svg.Element("line").@<stroke-dasharray>)
        Assert.Contains(messages, Function(m) m.EndsWith("【請求書】 次のコントロールが変換できません。［印刷］"))
        Assert.Contains(messages, Function(m) m.EndsWith("【請求書】 レポートを削除しました。"))

        Dim java = File.ReadAllText(db.Output("請求書", "java"), Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Contains(">請求書 R&amp;D</text>", java)
        Assert.Contains("<rect x='127' y='", java)
        Assert.Contains("' width='176' height='71' fill='none' stroke='black'", java)
        ' The length that Replace removes, divided by the pattern's length, counts the reads of
        ' the 品名 parameter: one for each of the 12 detail rows.
        Assert.Equal(12, (java.Length - java.Replace("request.getParameter(""品名"")", "").Length) \ "request.getParameter(""品名"")".Length)
        Assert.EndsWith("out.println(""</pxd>"");" & vbCrLf & "    }" & vbCrLf & "}", java)
    End Sub

    <Fact>
    Public Sub Convert_follows_the_check_boxes_and_ends_disabled()
        Dim db As New TestDatabase(TestDatabase.Report("納品書", Printer))
        ' With 認証チェック left unchecked, the .pxd carries no user element.
        Assert.DoesNotContain("<user", db.Convert("納品書"))

        Dim pxd = db.Convert("納品書", Sub(form) form.認証チェック.Checked = True)
        Assert.Contains("<user id=""demouser"" password=""YOUR_PASSWORD"" />", pxd)
        Assert.Contains("<user id='demouser' password='YOUR_PASSWORD' />", File.ReadAllText(db.Output("納品書", "java")))

        ' The file is deleted so that the existence check below proves this run wrote the java
        ' again.
        File.Delete(db.Output("納品書", "java"))
        Using form = TestDatabase.Shown()
            ' Unchecking ChkPXD is expected to stop only the .pxd output, not the java.
            form.ChkPXD.Checked = False
            TestDatabase.Fetch(form, db.FileName)
            form.cmdConvert.PerformClick()
            Assert.False(File.Exists(db.Output("納品書", "pxd")))
            Assert.True(File.Exists(db.Output("納品書", "java")))
            ' 変換したレポートは Access から削除されるので、次のレポート取得まで作成できない
            Assert.False(form.cmdConvert.Enabled)
            Assert.ThrowsAny(Of Exception)(Sub() UpgradeSupport.AccessApplication_definst.DoCmd.OpenReport("納品書", Access.AcView.acViewDesign))
        End Using
    End Sub

    <Fact>
    Public Sub End_closes_the_window()
        ' No Using block here, because the click itself is expected to close and dispose the form.
        Dim form = TestDatabase.Shown()
        form.CmdEnd.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
