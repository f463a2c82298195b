' Turns an Access report's paper setting and its line and rectangle controls into markup fragments
' (a pxd/page/svg header, line elements and rect elements) that each function returns as a string.
' Each fragment is also appended to the shared strJavaDoc field as equivalent Java out.println
' statements. The shared WQuort field holds the double-quote character; only
' convertReport2SVFPaper sets it, so it must run before the other two functions. Control positions
' are offset by RptLeftMargin and by the lngTopPoj entry for the control's section, then passed
' through TwipToMm and CShort.
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    Private Function convertReport2SVFPaper(ByRef rpt As Access.Report) As String
        Dim conv As Converter = New Converter
        Dim svfp As SVFPaper = conv.getSVFPaper(rpt)
        ' The line and rectangle functions embed WQuort in their attributes but never assign it,
        ' so they rely on this assignment having already run.
        WQuort = """"
        Dim wrkstr As String = ""

        ' Direction 0 gives landscape and 1 gives portrait. Any other value leaves wrkstr empty
        ' and adds nothing to strJavaDoc.
        Select Case (svfp.Direction)
            Case 0
                wrkstr = "<pxd paper-type=" & WQuort & "a4" & WQuort & " orientation=" & WQuort & "landscape" & WQuort & " delete=" & WQuort & "yes" & WQuort & ">" + vbNewLine
                ' The Java copy quotes attributes with single quotes because the whole element
                ' sits inside a double-quoted Java string literal.
                strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<pxd paper-type='a4' orientation='landscape' delete='yes'>" & WQuort & ");" & vbNewLine
                wrkstr = wrkstr & "<page>" + vbNewLine
                strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<page>" & WQuort & ");" & vbNewLine
                ' The user element is written only when this checkbox is checked.
                ' SecurityElement.Escape replaces XML special characters in the trimmed text so
                ' they cannot break the attribute.
                If 認証チェック.CheckState = CheckState.Checked Then
                    wrkstr = wrkstr & "<user id=" & WQuort & System.Security.SecurityElement.Escape(Trim(txtUserName.Text)) & WQuort
                    wrkstr = wrkstr & " password=" & WQuort & System.Security.SecurityElement.Escape(Trim(txtPass.Text)) & WQuort
                    wrkstr = wrkstr & " />" + vbNewLine
                    ' Backslashes are doubled only in the Java copy, so each one survives as a
                    ' single backslash inside the Java string literal.
                    strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<user id='" & Replace(System.Security.SecurityElement.Escape(Trim(txtUserName.Text)), "\", "\\") & "' password='" & Replace(System.Security.SecurityElement.Escape(Trim(txtPass.Text)), "\", "\\") & "' />" & WQuort & ");" & vbNewLine
                End If
                ' The viewBox of 2970 by 2100 spans 29.7 cm by 21 cm, so one user unit is 0.1 mm.
                ' Line and rectangle coordinates must use that unit.
                wrkstr = wrkstr & "<svg x=" & WQuort & "0" & WQuort & " y=" & WQuort & "0" & WQuort & " width=" & WQuort & "29.7cm" & WQuort & " height=" & WQuort & "21cm" & WQuort & " viewBox=" & WQuort & "0 0 2970 2100" & WQuort & ">" + vbNewLine
                strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<svg x='0' y='0' width='29.7cm' height='21cm' viewBox='0 0 2970 2100'>" & WQuort & ");" & vbNewLine
            Case 1
                wrkstr = "<pxd paper-type=" & WQuort & "a4" & WQuort & " orientation=" & WQuort & "portrait" & WQuort & " delete=" & WQuort & "yes" & WQuort & ">" + vbNewLine
                strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<pxd paper-type='a4' orientation='portrait' delete='yes'>" & WQuort & ");" & vbNewLine
                wrkstr = wrkstr & "<page>" + vbNewLine
                strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<page>" & WQuort & ");" & vbNewLine

                If 認証チェック.CheckState = CheckState.Checked Then
                    wrkstr = wrkstr & "<user id=" & WQuort & System.Security.SecurityElement.Escape(Trim(txtUserName.Text)) & WQuort
                    wrkstr = wrkstr & " password=" & WQuort & System.Security.SecurityElement.Escape(Trim(txtPass.Text)) & WQuort
                    wrkstr = wrkstr & " />" + vbNewLine
                    strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<user id='" & Replace(System.Security.SecurityElement.Escape(Trim(txtUserName.Text)), "\", "\\") & "' password='" & Replace(System.Security.SecurityElement.Escape(Trim(txtPass.Text)), "\", "\\") & "' />" & WQuort & ");" & vbNewLine
                End If
                ' Portrait swaps the page size and the viewBox to 2100 by 2970 and keeps the same
                ' 0.1 mm unit.
                wrkstr = wrkstr & "<svg x=" & WQuort & "0" & WQuort & " y=" & WQuort & "0" & WQuort & " width=" & WQuort & "21cm" & WQuort & " height=" & WQuort & "29.7cm" & WQuort & " viewBox=" & WQuort & "0 0 2100 2970" & WQuort & ">" + vbNewLine
                strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<svg x='0' y='0' width='21cm' height='29.7cm' viewBox='0 0 2100 2970'>" & WQuort & ");" & vbNewLine
        End Select
        svfp = Nothing
        convertReport2SVFPaper = wrkstr
    End Function
    Private Function convertLine2SVFLine(ByRef ctl As Access.Control) As String
        Dim conv As Converter = New Converter
        Dim svfl As SVFLine = conv.getSVFLine(ctl)
        Dim wrkstr As String
        ' Horizontal values add RptLeftMargin and vertical values add lngTopPoj(ctl.Section)
        ' before conversion. CShort rounds half to even (12.5 becomes 12 and 13.5 becomes 14) and
        ' throws OverflowException outside -32768 to 32767.
        wrkstr = "<line x1=" & WQuort & CShort(TwipToMm(RptLeftMargin + svfl.X1)) & WQuort & " y1=" & WQuort & CShort(TwipToMm(lngTopPoj(ctl.Section) + svfl.Y1)) & WQuort & " x2=" & WQuort & CShort(TwipToMm(RptLeftMargin + svfl.X2)) & WQuort & " y2=" & WQuort & CShort(TwipToMm(lngTopPoj(ctl.Section) + svfl.Y2)) & WQuort & " stroke=" & WQuort & "black" & WQuort & " stroke-width=" & WQuort & "10" & WQuort

        ' The Java twin repeats the same four computed values, so both outputs always carry
        ' identical coordinates.
        strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<line x1='" & CShort(TwipToMm(RptLeftMargin + svfl.X1)) & "' y1='" & CShort(TwipToMm(lngTopPoj(ctl.Section) + svfl.Y1)) & "' x2='" & CShort(TwipToMm(RptLeftMargin + svfl.X2)) & "' y2='" & CShort(TwipToMm(lngTopPoj(ctl.Section) + svfl.Y2)) & "' stroke='black' stroke-width='10'"
        ' LineType picks a dash pattern. Types 0, 5 and any unlisted value add no stroke-dasharray
        ' and draw solid.
        Select Case svfl.LineType
            Case 0
            Case 3
                wrkstr = wrkstr & " stroke-dasharray=" & WQuort & "30,30" & WQuort
                strJavaDoc = strJavaDoc & " stroke-dasharray='30,30'"
            Case 2
                wrkstr = wrkstr & " stroke-dasharray=" & WQuort & "20,20" & WQuort
                strJavaDoc = strJavaDoc & " stroke-dasharray='20,20'"
            Case 1
                wrkstr = wrkstr & " stroke-dasharray=" & WQuort & "10,10" & WQuort
                strJavaDoc = strJavaDoc & " stroke-dasharray='10,10'"
            Case 4
                wrkstr = wrkstr & " stroke-dasharray=" & WQuort & "20,10" & WQuort
                strJavaDoc = strJavaDoc & " stroke-dasharray='20,10'"
            Case 5
        End Select
        ' The element is closed only after the optional dash attribute, so any new attribute must
        ' be added above this line.
        wrkstr = wrkstr & " />" + vbNewLine
        strJavaDoc = strJavaDoc & " />" & WQuort & ");" & vbNewLine
        svfl = Nothing
        convertLine2SVFLine = wrkstr
    End Function
    Private Function convertRectangle2SVFBox(ByRef ctl As Access.Control) As String
        Dim conv As Converter = New Converter
        Dim svfb As SVFBox = conv.getSVFBox(ctl)
        Dim wrkstr As String
        ' x and y get the same offsets as lines. Width and height use only the corner differences,
        ' since they are lengths; for example X1=100 and X2=400 gives width CShort(TwipToMm(300)).
        wrkstr = "<rect x=" & WQuort & CShort(TwipToMm(RptLeftMargin + svfb.X1)) & WQuort & " y=" & WQuort & CShort(TwipToMm(lngTopPoj(ctl.Section) + svfb.Y1)) & WQuort & " width=" & WQuort & CShort(TwipToMm(svfb.X2 - svfb.X1)) & WQuort & " height=" & WQuort & CShort(TwipToMm(svfb.Y2 - svfb.Y1)) & WQuort & " fill=" & WQuort & "none" & WQuort & " stroke=" & WQuort & "black" & WQuort & " stroke-width=" & WQuort & "10" & WQuort

        strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<rect x='" & CShort(TwipToMm(RptLeftMargin + svfb.X1)) & "' y='" & CShort(TwipToMm(lngTopPoj(ctl.Section) + svfb.Y1)) & "' width='" & CShort(TwipToMm(svfb.X2 - svfb.X1)) & "' height='" & CShort(TwipToMm(svfb.Y2 - svfb.Y1)) & "' fill='none' stroke='black' stroke-width='10'"
        ' This uses the same LineType-to-dash mapping as convertLine2SVFLine, so a change to one
        ' should be matched in the other.
        Select Case svfb.LineType
            Case 0
            Case 3
                wrkstr = wrkstr & " stroke-dasharray=" & WQuort & "30,30" & WQuort
                strJavaDoc = strJavaDoc & " stroke-dasharray='30,30'"
            Case 2
                wrkstr = wrkstr & " stroke-dasharray=" & WQuort & "20,20" & WQuort
                strJavaDoc = strJavaDoc & " stroke-dasharray='20,20'"
            Case 1
                wrkstr = wrkstr & " stroke-dasharray=" & WQuort & "10,10" & WQuort
                strJavaDoc = strJavaDoc & " stroke-dasharray='10,10'"
            Case 4
                wrkstr = wrkstr & " stroke-dasharray=" & WQuort & "20,10" & WQuort
                strJavaDoc = strJavaDoc & " stroke-dasharray='20,10'"
            Case 5
        End Select
        wrkstr = wrkstr & " />" + vbNewLine
        ' This closes the Java statement opened above with the element end, a closing quote and a
        ' semicolon.
        strJavaDoc = strJavaDoc & " />" & WQuort & ");" & vbNewLine
        svfb = Nothing
        convertRectangle2SVFBox = wrkstr
    End Function

End Class
