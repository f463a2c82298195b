' Compares each control of a named Access report with one sample control of the same kind on a
' report called "original", both opened in design view, and writes each differing property as a
' row in a CSV file for that control kind. showReportSpec drives the run. It calls openLog to
' create five output files on file numbers 1 to 5. It then logs each difference through writeLog,
' which quotes every column with csvString. Its Finally block closes both reports and calls
' closeLog. The file numbers are state shared by these methods, so openLog must run before any
' writeLog call and closeLog must come last.
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------
	' 機能      : 帳票Designの変換（テストプログラム）
	'           : 対象帳票と比較用帳票をデザインビューで開く
	'           : Line・Box・Label等のコントロールをコントロールの種類毎に処理する
	'-------------------------------------------------------------------------------
    Private Function showReportSpec(ByRef strReportName As String) As Integer
        Dim c1 As Access.Control
        Dim t As Object

        Dim rptTarget As Access.Report
        Dim rptOriginal As Access.Report

        ' Asking for "original" itself returns at once, before any log file or report is opened.
        Select Case strReportName

            Case "original"
                Exit Function

        End Select

		' ログファイルを開く
        openLog(strReportName)
        Try

        'コントロールのプロパティをダンプする
        UpgradeSupport.AccessApplication_definst.DoCmd.OpenReport(strReportName, Access.AcView.acViewDesign)
		' DoEvents pumps pending window messages after the open and before the Reports collection
		' is read.
		System.Windows.Forms.Application.DoEvents()

		'レポートオブジェクトを取得する
		rptTarget = UpgradeSupport.AccessApplication_definst.Reports(0)

        ' Reports(0) and Reports(1) are positions in the collection of open reports. The target
        ' must be opened first and no other report may be open, or each variable gets the wrong
        ' report.
        UpgradeSupport.AccessApplication_definst.DoCmd.OpenReport("original", Access.AcView.acViewDesign)
        System.Windows.Forms.Application.DoEvents()

        'レポートオブジェクトを取得する
        rptOriginal = UpgradeSupport.AccessApplication_definst.Reports(1)


        '印刷のコントロールのループ
        For Each c1 In rptTarget.Controls
            ' For each control type handled here, every property except the skipped names is
            ' compared with the same property of a fixed sample control on "original": Line1,
            ' Box2, Label3 or Text4. Properties are read late-bound through the Object t.
            Select Case c1.ControlType
                Case Access.AcControlType.acLine
                    For Each t In c1.Properties
                        Select Case t.Name
                            Case "Name"
                            Case "Left", "Top"
                            Case "Width", "Height"
                            Case "Section"
                            Case "EventProcPrefix"
                            Case Else
                                ' Example: if a line's BorderWidth differs from Line1's, one row
                                ' goes to file 1 with the time, report name, "Line", the control
                                ' name, "BorderWidth" and the target's value.
                                If c1.Properties(t.Name) <> rptOriginal.Controls("Line1").Properties(t.Name) Then
                                    writeLog(1, CStr(Now), rptTarget.Name, "Line", c1.Name, t.Name, t.value)
                                End If
                        End Select
                    Next
                Case Access.AcControlType.acRectangle
                    For Each t In c1.Properties
                        Select Case t.Name
                            Case "Name"
                            Case "Left", "Top"
                            Case "Width", "Height"
                            Case "Section"
                            Case "EventProcPrefix"
                            Case Else
                                If c1.Properties(t.Name) <> rptOriginal.Controls("Box2").Properties(t.Name) Then
                                    writeLog(2, CStr(Now), rptTarget.Name, "Box", c1.Name, t.Name, t.value)
                                End If
                        End Select
                    Next
                Case Access.AcControlType.acLabel
                    For Each t In c1.Properties
                        Select Case t.Name
                            Case "Name"
                            Case "Left", "Top"
                            Case "Width", "Height"
                            Case "Section"
                            Case "EventProcPrefix"
                            Case Else
                                If c1.Properties(t.Name) <> rptOriginal.Controls("Label3").Properties(t.Name) Then
                                    writeLog(3, CStr(Now), rptTarget.Name, "Label", c1.Name, t.Name, t.value)
                                End If
                        End Select
                    Next
                Case Access.AcControlType.acTextBox
                    For Each t In c1.Properties
                        Select Case t.Name
                            Case "Name"
                            Case "Left", "Top"
                            Case "Width", "Height"
                            Case "Section"
                            Case "EventProcPrefix"
                            ' Text boxes also leave the Text property out of the comparison.
                            Case "Text"
                            Case Else
                                If c1.Properties(t.Name) <> rptOriginal.Controls("Text4").Properties(t.Name) Then
                                    writeLog(4, CStr(Now), rptTarget.Name, "Text", c1.Name, t.Name, t.value)
                                End If
                        End Select
                    Next
                ' Controls of other types are not compared. Each one adds a single row to file 5,
                ' with the message in the property-name column and an empty value.
                Case Else
                    writeLog(5, CStr(Now), rptTarget.Name, "Error", c1.Name, _
                                "このコントロールは変換対象ではありません。", "")
            End Select

        Next

        Finally
        'レポートオブジェクトを閉じる（途中で例外が起きても、レポートとログファイルを閉じる）
        UpgradeSupport.AccessApplication_definst.DoCmd.Close(Access.AcObjectType.acReport, "original", Access.AcCloseSave.acSaveNo)
        rptOriginal = Nothing
        ' Both reports close with acSaveNo, so the design-view session does not save any change to
        ' either report.
        UpgradeSupport.AccessApplication_definst.DoCmd.Close(Access.AcObjectType.acReport, strReportName, Access.AcCloseSave.acSaveNo)
        rptTarget = Nothing

		' ログファイルを閉じる
		Call closeLog()
        End Try

	End Function

    '-------------------------------------------------------------------------------
    ' 機能      : ログファイル（CSV）を開く
    '-------------------------------------------------------------------------------
    Private Function openLog(ByRef strReportName As String) As Integer
        ' ログファイルを開く
        FileOpen(1, getWorkFolderName() & strReportName & "_Line.csv", OpenMode.Output)
        ' These file numbers match the first argument of writeLog: 1 Line, 2 Box, 3 Label, 4 Text,
        ' 5 Error. OpenMode.Output starts each file empty, replacing any earlier run's file for
        ' the same report.
        FileOpen(2, getWorkFolderName() & strReportName & "_Box.csv", OpenMode.Output)
        FileOpen(3, getWorkFolderName() & strReportName & "_Label.csv", OpenMode.Output)
        FileOpen(4, getWorkFolderName() & strReportName & "_Text.csv", OpenMode.Output)
        FileOpen(5, getWorkFolderName() & strReportName & "_Error.csv", OpenMode.Output)
    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : ログファイル（CSV）ファイルの書き込み
    ' 引き数    : fn ファイル番号
    '           : col1 時間
    '           : col2 帳票名
    '           : col3 コントロール種別
    '           : col4 コントロール名
    '           : col5 プロパティー名
    '           : col6 プロパティー値
    '-------------------------------------------------------------------------------
    Private Function writeLog(ByRef fn As Short, ByRef col1 As String, ByRef col2 As String, ByRef col3 As String, ByRef col4 As String, ByRef col5 As String, ByRef col6 As String) As Integer
        ' PrintLine ends each row with a line break, so one call writes exactly one CSV record of
        ' six quoted columns.
        PrintLine(fn, csvString(col1) & "," & csvString(col2) & "," & csvString(col3) & "," & csvString(col4) & "," & csvString(col5) & "," & csvString(col6))
    End Function

    Private Function csvString(ByRef str_Renamed As String) As String
        ' The value is wrapped in quotes and embedded quotes are doubled, so commas or quotes in a
        ' value stay in one column. Example: He said "hi" becomes "He said ""hi""".
        Return """" & Replace(str_Renamed, """", """""") & """"
    End Function
    '-------------------------------------------------------------------------------
    ' 機能      : ログファイルを閉じる
    '-------------------------------------------------------------------------------
    Private Function closeLog() As Integer
        ' These are the five numbers opened by openLog. Closing them flushes the rows and frees
        ' the numbers for the next run.
        FileClose(5)
        FileClose(4)
        FileClose(3)
        FileClose(2)
        FileClose(1)
    End Function

End Class
