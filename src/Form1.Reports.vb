' Converts Access reports into two text outputs per report: a PXD XML document and a Java source
' that prints the same XML with out.println, both saved next to the chosen database file.
' Form1_Load first fills the colour and font tables from Setting.xml. Command2_Click imports every
' report of the chosen .mdb into the running Access instance and records the names in reportList.
' cmdConvert_Click then converts and deletes each listed report. Inside convertReport,
' setSectionHeightList must run before setDetailSectionRepeatCount and the section position
' helpers, because all of them read the shared sectionHeightList.
Option Strict Off
Option Explicit On

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lazily creates the shared form when none exists or the previous one was disposed, and raises
    ''' m_InitializingDefInstance only while the constructor runs. The setter replaces the instance
    ''' without any check.
    ''' </summary>
    Public Shared Property DefInstance() As Form1
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Form1()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Form1)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    'レポートを変換する ////////////////////////////////////////////////////////////////////////////////
    ' 2005/12/26 書き換え 。
    Private Function convertReport(ByRef strReportName As String) As Integer

        ' Builds the PXD and Java text in the shared strPxdDoc and strJavaDoc strings, adding
        ' header, page setup and one fragment per control, then closing tags. It writes each text
        ' only when its checkbox is ticked.
        Dim ctl As Access.Control
        Dim rpt As Access.Report

        ' Holds a double-quote character, so the PXD header and the Java string literals below can
        ' be assembled with embedded quotes.
        PublicVariables.WQuort = Chr(34)

        ' Restarts the text, line and box counters for every report, so numbering does not carry
        ' over from the previously converted one.
        resetSvfObjectNo()
        ' Design view exposes the report's controls and section heights. DoEvents lets Access
        ' finish opening before the report is fetched by name.
        objAccess.DoCmd.OpenReport(strReportName, Access.AcView.acViewDesign)
        System.Windows.Forms.Application.DoEvents()
        rpt = objAccess.Reports.Item(strReportName)

        'ファイル名設定
        Dim strFN As String
        Dim strSVFFN As String
        ' Both outputs go to the folder of the imported database, named after the report, for
        ' example SALES.pxd and SALES.java.
        strFN = getWorkFolderName() & strReportName & ".pxd"
        strSVFFN = getWorkFolderName() & strReportName & ".java"

        'JAVAファイル先頭
        strJavaDoc = gFJavaHed()

        'PXDファイル先頭
        strPxdDoc = "<?xml version=" & WQuort & "1.0" & WQuort & " encoding=" & WQuort & "Shift_JIS" & WQuort & " ?>"

        '1.0.4.0 DCM-0019
        'no.226の○を×に変更(■も■にする。)
        strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<?xml version='1.0' encoding='shift-jis'?>" & WQuort & ");"
        'no.226の○を×に変更(■も■にする。)
        strPxdDoc = strPxdDoc & vbCrLf
        strJavaDoc = strJavaDoc & vbCrLf

        '各セクションの高さを取得する
        setSectionHeightList(rpt)

        '詳細行数を取得する
        setDetailSectionRepeatCount(rpt)

        'ページ設定部チェック
        strPxdDoc = strPxdDoc & convertReport2SVFPaper(rpt)

        ' Labels and text boxes each contribute two fragments, a text or field plus a box. Any
        ' other control type is only logged and left out of the output.
        For Each ctl In rpt.Controls
            Select Case ctl.ControlType
                Case Access.AcControlType.acLine
                    strPxdDoc = strPxdDoc & convertLine2SVFLine(ctl)
                Case Access.AcControlType.acRectangle
                    strPxdDoc = strPxdDoc & convertRectangle2SVFBox(ctl)
                Case Access.AcControlType.acLabel
                    strPxdDoc = strPxdDoc & convertLabel2SVFText(ctl)
                    strPxdDoc = strPxdDoc & convertLabel2SVFBox(ctl)
                Case Access.AcControlType.acTextBox
                    strPxdDoc = strPxdDoc & convertTextBox2SVFField(ctl)
                    strPxdDoc = strPxdDoc & convertTextBox2SVFBox(ctl)
                Case Else
                    showMessage(Now() & " 【" & rpt.Name & "】 次のコントロールが変換できません。［" & ctl.Name & "］")
            End Select
        Next ctl

        ' Closes the design view without saving, because the report is only read here.
        UpgradeSupport.AccessApplication_definst.DoCmd.Close(Access.AcObjectType.acReport, strReportName, Access.AcCloseSave.acSaveNo)
        rpt = Nothing

        strPxdDoc = strPxdDoc & "</svg>" & vbCrLf
        strPxdDoc = strPxdDoc & "</page>" & vbCrLf
        strPxdDoc = strPxdDoc & "</pxd>"
        ' Trim removes only leading and trailing spaces, not the line breaks added above.
        strPxdDoc = Trim(strPxdDoc)
        ' Closes the same three XML elements in the Java output, then ends the method and class
        ' bodies with two closing braces.
        strJavaDoc = strJavaDoc & "     out.println(" & WQuort & "</svg>" & WQuort & ");" & vbCrLf
        strJavaDoc = strJavaDoc & "     out.println(" & WQuort & "</page>" & WQuort & ");" & vbCrLf
        strJavaDoc = strJavaDoc & "     out.println(" & WQuort & "</pxd>" & WQuort & ");" & vbCrLf
        strJavaDoc = strJavaDoc & "    }" & vbCrLf
        strJavaDoc = strJavaDoc & "}"

        'ファイル削除
        If Dir(strFN) <> "" Then
            ' Old files are removed even when the matching checkbox is unchecked, so an unchecked
            ' format leaves no file for this report.
            Kill(strFN)
        End If

        If Dir(strSVFFN) <> "" Then
            Kill(strSVFFN)
        End If

        'ファイル出力
        Dim objfile1 As dllBynary.ClsBynary
        objfile1 = New dllBynary.ClsBynaryClass

        If ChkPXD.CheckState = System.Windows.Forms.CheckState.Checked Then
            objfile1.PutBynary(strFN, strPxdDoc, 1)
        End If
        If ChkJAVA.CheckState = System.Windows.Forms.CheckState.Checked Then
            objfile1.PutBynary(strSVFFN, strJavaDoc, 1)
        End If

        objfile1 = Nothing

    End Function

    ' IMPORT処理 ////////////////////////////////////////////////////////////////////////////////
    Private Function importReport(ByRef strFileName As String) As Integer

        ' Reads report names from the DAO Reports container of the chosen file and imports each
        ' one into Access under its own name. It returns how many reports were imported.
        Dim dbs As DAO.Database
        Dim conts As DAO.Container
        Dim cont As DAO.Document
        Dim lngCount As Integer
        ' The second argument False opens the file shared, so TransferDatabase below can open it too.
        dbs = UpgradeSupport.AccessApplication_definst.DBEngine.Workspaces(0).OpenDatabase(strFileName, False, False, ";PWD=")
        conts = dbs.Containers("Reports")

        Try
        For Each cont In conts.Documents
            Dim strReportFName As String
            strReportFName = cont.Name
            UpgradeSupport.AccessApplication_definst.DoCmd.TransferDatabase(Access.AcDataTransferType.acImport, "Microsoft Access", strFileName, Access.AcObjectType.acReport, strReportFName, strReportFName)
            ' Grows the list by one slot per report. The final upper bound is count minus one, so
            ' a later import that finds at least one report also drops extra names left from an
            ' earlier one.
            ReDim Preserve reportList(lngCount)
            reportList(lngCount) = strReportFName
            lngCount = lngCount + 1
            showMessage(Now() & " 【" & cont.Name & "】 レポートをインポートしました。")
        Next cont

        Finally
        ' The database is closed even when a TransferDatabase call throws, and the exception still
        ' reaches the caller.
        conts = Nothing

        dbs.Close()
        dbs = Nothing
        End Try

        ' A result of 0 keeps the convert button disabled in Command2_Click.
        importReport = lngCount

    End Function

    Private Function deleteReport(ByRef strReportName As String) As Integer
        ' Removes the imported copy from Access after conversion, so converting again requires a
        ' new import.
        UpgradeSupport.AccessApplication_definst.DoCmd.DeleteObject(Access.AcObjectType.acReport, strReportName)
        showMessage(Now() & " 【" & strReportName & "】 レポートを削除しました。")
    End Function

    Private Function showMessage(ByRef strMessage As String) As Integer
        ' Each caller adds its own timestamp prefix. The list is filled in order, so the newest
        ' message is last.
        lstMessage.Items.Add(strMessage)
        '１つのレポートを変換するごとにDoEvents関数を呼び出し
        System.Windows.Forms.Application.DoEvents()
    End Function

    '2006/02/03 追加
    'XMLファイル読み込み（カラーパレット）////////////////////////////////////////////////////////////////////////////////
    Private Function setColorPaletteList(ByRef nodeName As String, ByRef nodeValue As String) As Integer
        ' Each palette entry is an element named like C3 whose text is three comma-separated
        ' decimals. For example, "255,0,0" gives RGB 255 at index 3.
        Dim r As Integer
        Dim g As Integer
        Dim b As Integer
        Dim lngPalette As Integer

        Dim j As Short
        ' Every "C" is removed before conversion, so a name such as C12 gives index 12. A name
        ' that still has other letters makes CShort throw.
        j = CShort(Replace(nodeName, "C", Nothing))
        Dim strRGB() As String
        strRGB = Split(nodeValue, ",")

        ' Fewer than three comma-separated parts makes the index access throw.
        r = strRGB(0)
        g = strRGB(1)
        b = strRGB(2)

        lngPalette = RGB(r, g, b)

        colorPaletteList(j) = lngPalette

    End Function

    'XMLファイル読み込み（デフォルト色）////////////////////////////////////////////////////////////////////////////////
    Private Function setDefaultColorsList(ByRef nodeName As String, ByRef nodeValue As String) As Integer
        ' Default colours use hex text where the first character is skipped and each pair is one
        ' channel. For example, "#FF8000" gives r=255, g=128, b=0, and RGB returns 255 + 128*256 =
        ' 33023.
        Dim r As Integer
        Dim g As Integer
        Dim b As Integer
        Dim lngColors As Integer

        Dim i As Short
        i = CShort(Replace(nodeName, "C", Nothing))
        r = CInt("&H" & Mid(nodeValue, 2, 2))
        g = CInt("&H" & Mid(nodeValue, 4, 2))
        b = CInt("&H" & Mid(nodeValue, 6, 2))
        lngColors = RGB(r, g, b)

        defaultColorsList(i) = lngColors

    End Function
    'XMLファイル読み込み（フォント設定）////////////////////////////////////////////////////////////////////////////////
    Private Function setFontSetting(ByRef nodeName As String, ByRef nodeValue As String) As String
        Dim work As String
        Dim num As Integer
        ' Only the first four letters pick the table. Name2 sets fontSettingNameList(2) and
        ' HanName2 sets fontSettingHanNameList(2). Any other element name is ignored.
        work = Microsoft.VisualBasic.Left(nodeName, 4)
        Select Case work
            Case "Name"
                num = CInt(Replace(nodeName, "Name", Nothing))
                fontSettingNameList(num) = nodeValue
            Case "HanN"
                num = CInt(Replace(nodeName, "HanName", Nothing))
                fontSettingHanNameList(num) = nodeValue
            Case Else
        End Select

    End Function

    'セクションのy座標を返す
    Private Function getSectionTopHeight(ByRef secNo As Short, Optional ByRef lngDetailCount As Integer = 1) As Double

        '2005.11.4 DCM-0015
        Dim getY As Double
        '2005.11.4 DCM-0015
        Dim tmpY As Integer

        ' Odd sections stack downward from the page top: each starts below all odd sections
        ' numbered before it. Section 1 calls getTotalHeight(-1), whose remainder is -1, so it
        ' starts at 0.
        Select Case secNo
            Case 1, 3, 5, 7, 9, 11, 13, 15, 17, 19, 21, 23
                getY = getTotalHeight(secNo - 2)
            Case enumSection.Detail
                '            DetailSectionの場合は、足し算を繰り返し行う
                getY = getTotalHeight(23) + sectionHeightList(enumSection.Detail) * (lngDetailCount - 1)
            Case 2, 4, 6, 8, 10, 12, 14, 16, 18, 20, 22, 24
                ' Even sections sit below the full run of repeated detail rows. They stack so that
                ' 24 comes first and 2 comes last, because getTotalHeight(secNo + 2) adds the even
                ' sections from 24 down to secNo + 2.
                tmpY = getTotalHeight(23) + sectionHeightList(enumSection.Detail) * (getDetailSectionRepeatCount())
                getY = tmpY + getTotalHeight(secNo + 2)
            Case Else
                getY = 0
        End Select
        ' Converts twips to 400 units per inch, so 1440 twips gives 400. CShort throws once getY
        ' is above about 117,961 twips.
        getSectionTopHeight = CShort(getY / 1440 * 400)

    End Function

    'int
    Private Function getTotalHeight(ByRef secNo As Short) As Integer
        Dim i As Short
        Dim TotalHeight As Integer

        TotalHeight = 0
        ' Odd numbers add the heights of sections 1, 3, … up to secNo, so 5 gives h1+h3+h5. Even
        ' numbers add 24, 22, … down to secNo, so 22 gives h24+h22. Negative numbers give 0.
        Select Case secNo Mod 2
            Case 1
                For i = 1 To secNo Step 2
                    TotalHeight = TotalHeight + sectionHeightList(i)
                Next
            Case 0
                For i = 24 To secNo Step -2
                    TotalHeight = TotalHeight + sectionHeightList(i)
                Next
        End Select
        getTotalHeight = TotalHeight

    End Function

    '詳細行数を返す
    Private Function getDetailSectionRepeatCount() As Integer
        getDetailSectionRepeatCount = llngDetailSectionRepeatCount
    End Function

    'PublicVariables.llngDetailSectionRepeatCount を設定する
    ' 最初にレポートを開いた際に１回だけ実行する
    Private Function setDetailSectionRepeatCount(ByRef rpt As Access.Report) As Integer

        Dim objPrinter As Access.Printer
        Dim newPaperHeight As Double
        'ADD 東北版 20030515
        Dim tmpPaperHeight As Double
        'ADD END

        objPrinter = rpt.Printer
        ' Detail rows fill whatever remains after margins and all odd and even sections. For
        ' example, A4 portrait is 16838 twips; minus 1440-twip margins, 2000 of odd sections and
        ' 1000 of even sections leaves 10958, and 10958 / 300 detail height gives Int 36 rows.
        tmpPaperHeight = getPaperHeight(objPrinter.PaperSize, objPrinter.Orientation)
        newPaperHeight = tmpPaperHeight

        'ページの上端と下端の無効文字を取得する。
        RptTopMargin = objPrinter.TopMargin

        RptLeftMargin = objPrinter.LeftMargin
        '1.0.4.0 DCM-0019
        If sectionHeightList(enumSection.Detail) = 0 Then
            ' A report without detail height gets 0 repeats instead of dividing by zero.
            llngDetailSectionRepeatCount = 0
        Else
            '2005/11/09
            ' 詳細セクション繰り返し回数を求める (llngDetailSectionRepeatCount)
            llngDetailSectionRepeatCount = Int((newPaperHeight - objPrinter.TopMargin - objPrinter.BottomMargin - getTotalHeight(23) - getTotalHeight(2)) / sectionHeightList(enumSection.Detail))
        End If
        ' 目盛り (lngTopPoj(1), lngTopPoj(4)) 系の定数の値をCM単位で求める
        lngTopPoj(1) = RptTopMargin
        ' The lngTopPoj offsets use the same twip units as the margins and section heights: each
        ' one adds the heights of the sections placed above it.
        lngTopPoj(3) = RptTopMargin + sectionHeightList(1)
        lngTopPoj(enumSection.Detail) = RptTopMargin + sectionHeightList(1) + sectionHeightList(3)

        ' 詳細系 の定数の値をCM単位で求める
        lngSyousaiHi = newPaperHeight - objPrinter.TopMargin - objPrinter.BottomMargin - getTotalHeight(23) - getTotalHeight(2)
        ' The bottom-band offsets sit below the whole detail area lngSyousaiHi, not below the
        ' detail rows that actually fit into it.
        lngTopPoj(2) = RptTopMargin + sectionHeightList(1) + sectionHeightList(3) + lngSyousaiHi
        lngTopPoj(4) = RptTopMargin + sectionHeightList(1) + sectionHeightList(3) + lngSyousaiHi + sectionHeightList(2)

        objPrinter = Nothing

    End Function


    ''' <summary>
    ''' Turns centimetres into twips (cm / 2.54 * 1440) and rounds the result to Integer; A4
    ''' landscape 21.0 cm gives 11905.5, which becomes 11906. Unlisted paper sizes use A4 values,
    ''' and any orientation other than portrait or landscape gives 0.
    ''' </summary>
    Private Function getPaperHeight(ByRef Size_Renamed As Access.AcPrintPaperSize, ByRef ori As Access.AcPrintOrientation) As Integer
        Dim newPaperHeight As Double

        'newPaperHeight （単位：CM）に用紙サイズの縦幅を設定(A3:縦,A4横)
        Select Case Size_Renamed
            Case Access.AcPrintPaperSize.acPRPSLetter
                Select Case ori
                    Case Access.AcPrintOrientation.acPRORPortrait
                        newPaperHeight = 27.94
                    Case Access.AcPrintOrientation.acPRORLandscape
                        newPaperHeight = 21.59
                End Select
            Case Access.AcPrintPaperSize.acPRPSA3
                Select Case ori
                    Case Access.AcPrintOrientation.acPRORPortrait
                        newPaperHeight = 42.0#
                    Case Access.AcPrintOrientation.acPRORLandscape
                        newPaperHeight = 29.7
                End Select
            Case Access.AcPrintPaperSize.acPRPSA4
                Select Case ori
                    Case Access.AcPrintOrientation.acPRORPortrait
                        newPaperHeight = 29.7
                    Case Access.AcPrintOrientation.acPRORLandscape
                        newPaperHeight = 21.0#
                End Select
            Case Access.AcPrintPaperSize.acPRPSA5
                Select Case ori
                    Case Access.AcPrintOrientation.acPRORPortrait
                        newPaperHeight = 21.0#
                    Case Access.AcPrintOrientation.acPRORLandscape
                        newPaperHeight = 14.8
                End Select
            Case Access.AcPrintPaperSize.acPRPSB4
                Select Case ori
                    Case Access.AcPrintOrientation.acPRORPortrait
                        newPaperHeight = 35.4
                    Case Access.AcPrintOrientation.acPRORLandscape
                        newPaperHeight = 25.0#
                End Select
            Case Access.AcPrintPaperSize.acPRPSB5
                Select Case ori
                    Case Access.AcPrintOrientation.acPRORPortrait
                        newPaperHeight = 25.7
                    Case Access.AcPrintOrientation.acPRORLandscape
                        newPaperHeight = 18.2
                End Select
            Case Else
                Select Case ori
                    Case Access.AcPrintOrientation.acPRORPortrait
                        newPaperHeight = 29.7
                    Case Access.AcPrintOrientation.acPRORLandscape
                        newPaperHeight = 21.0#
                End Select
        End Select
        '2005/12/27 1440をかけるように変更
        getPaperHeight = newPaperHeight / 2.54 * 1440

    End Function


    'ボタンｸﾘｯｸ ////////////////////////////////////////////////////////////////////////////////
    Private Sub cmdImport_Click()
    End Sub

    'レポート取得
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' Clearing the name first lets a cancelled dialog be detected by an empty FileName.
        dlgCommonDialog.FileName = ""
        dlgCommonDialog.Filter = "Access データベース (*.mdb)|*.mdb"
        dlgCommonDialog.ShowOpen()
        ' キャンセルされた場合は何もしない
        If dlgCommonDialog.FileName = "" Then Exit Sub

        Text1.Text = dlgCommonDialog.FileName
        ' Text1 also sets the output folder through getWorkFolderName, so it must keep this path
        ' until conversion finishes.
        If importReport(Text1.Text) > 0 Then cmdConvert.Enabled = True
    End Sub

    '作成
    Private Sub cmdConvert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConvert.Click
        Dim i As Integer
        ' Each report is converted and then deleted from Access, so a failure during conversion
        ' stops the loop and leaves later reports in Access.
        For i = 0 To UBound(reportList)
            convertReport(reportList(i))
            deleteReport(reportList(i))
        Next i
        ' レポートは Access から削除したので、次のレポート取得まで作成できない
        cmdConvert.Enabled = False
    End Sub

    '終了
    Private Sub CmdEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEnd.Click
        Me.Close()
    End Sub

    '起動時に設定ファイル（カラーパレット、デフォルト色、フォント設定）を読み込む
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim node As System.Xml.XmlNode

        ' Settings are read from the application's base directory, not the current directory. Each
        ' child element's name selects the table index.
        xmlDoc.Load(System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "Setting.xml"))
        For Each node In xmlDoc.SelectNodes("/Setting/ColorPalette/*")
            setColorPaletteList(node.Name, node.InnerText)
        Next node
        For Each node In xmlDoc.SelectNodes("/Setting/DefaultColors/*")
            setDefaultColorsList(node.Name, node.InnerText)
        Next node
        For Each node In xmlDoc.SelectNodes("/Setting/FontSetting/*")
            setFontSetting(node.Name, node.InnerText)
        Next node
    End Sub

    '出力先フォルダ（データベースファイルのフォルダ）を返す。末尾は区切り文字
    Private Function getWorkFolderName() As String
        ' For example, a database at D:\work\sales.mdb gives D:\work\ with the separator already
        ' appended.
        getWorkFolderName = System.IO.Path.GetDirectoryName(Text1.Text) & System.IO.Path.DirectorySeparatorChar
    End Function

    'SVFオブジェクトの番号を初期化する
    Private Function resetSvfObjectNo() As Integer
        svfTextNo = 0
        svfLineNo = 0
        svfBoxNo = 0
    End Function

    '各セクションの高さを sectionHeightList に設定する。レポートに無いセクションは 0
    Private Function setSectionHeightList(ByRef rpt As Access.Report) As Integer
        Dim i As Short
        ' Reads the 25 possible section numbers 0 to 24. A section the report lacks throws, and
        ' that height is stored as 0, so totals and the repeat count skip it.
        For i = 0 To 24
            Try
                sectionHeightList(i) = rpt.Section(i).Height
            Catch
                sectionHeightList(i) = 0
            End Try
        Next i
    End Function


End Class
