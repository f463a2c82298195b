' Turns one report text box into SVG text markup and produces two outputs at once: a literal SVG
' string returned to the caller, and Java out.println statements appended to the shared strJavaDoc
' field. Positions are built from the control's twip offsets plus the section top (lngTopPoj) and
' the report left margin, converted to millimetres by mdConverter.TwipToMm and then to Short. The
' SVG text shows the control's name. The Java line instead prints the HTTP request parameter of
' that name, escaped by javaEscapedParameter. Controls in the Detail section are emitted once more
' for each extra detail repeat, each copy shifted down by the detail section height.
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Callers must collect both results: the SVG comes back as the return value, while the Java
    ''' lines exist only in strJavaDoc after the call.
    ''' </summary>
    Private Function convertTextBox2SVFField(ByRef ctl As Access.Control) As String
        Dim converter As AccessPdx.Converter = New AccessPdx.Converter()
        ' WQuort holds one double-quote character, used to quote the SVG attribute values.
        WQuort = """"
        Dim lngDetailCount As Integer
        Dim lngLeft As Integer
        Dim lngTop As Integer
        Dim SVFField As SVFField
        Dim myTextBox As String

        SVFField = converter.getSVFField(ctl)
        ' The vertical position is the section's top offset plus the control's top within the
        ' section, both in twips, before conversion to millimetres.
        lngTop = CShort(mdConverter.TwipToMm(lngTopPoj(ctl.Section) + ctl.Top))
        lngLeft = CShort(mdConverter.TwipToMm(RptLeftMargin + ctl.Left))
        myTextBox = "<text x=" & WQuort & lngLeft & WQuort
        myTextBox = myTextBox & " y=" & WQuort & lngTop & WQuort
        myTextBox = myTextBox & " font-size=" & WQuort & CShort(mdConverter.TwipToMm(ctl.Height)) & WQuort
        myTextBox = myTextBox & " width=" & WQuort & CShort(mdConverter.TwipToMm(ctl.Width)) & WQuort
        myTextBox = myTextBox & " fill=" & WQuort & "black" & WQuort
        myTextBox = myTextBox & " stroke=" & WQuort & "none" & WQuort
        myTextBox = myTextBox & " font-family=" & WQuort & "'" & ctl.FontName & "'" & WQuort


        ' TextAlign 0 and 1 add no anchor, so SVG's default start anchoring applies. A value of 2
        ' centres the text on x and 3 ends it at x. A value of 4 stretches the text to the
        ' control's width.
        Select Case ctl.TextAlign
            Case 0
            Case 1
            Case 2
                myTextBox = myTextBox & " text-anchor=" & WQuort & "middle" & WQuort
            Case 3
                myTextBox = myTextBox & " text-anchor=" & WQuort & "end" & WQuort
            Case 4 'By datafields parameters
                myTextBox = myTextBox & " textLength=" & WQuort & CShort(mdConverter.TwipToMm(ctl.Width)) & WQuort
                myTextBox = myTextBox & " lengthAdjust=" & WQuort & "spacingAndGlyphs" & WQuort
        End Select

        myTextBox = myTextBox & ">" & ctl.Name & "</text>" & vbCrLf

        ' This builds the same element as Java source. Attribute values use single quotes so they
        ' do not close the double-quoted Java string passed to out.println.
        strJavaDoc = strJavaDoc + "            out.println(" & WQuort & "<text x='" & lngLeft & "' y='" & lngTop & "'"
        strJavaDoc = strJavaDoc & " font-size='" & CShort(mdConverter.TwipToMm(ctl.Height)) & "'"
        strJavaDoc = strJavaDoc & " width='" & CShort(mdConverter.TwipToMm(ctl.Width)) & "'"
        strJavaDoc = strJavaDoc + " fill='black'"
        strJavaDoc = strJavaDoc + " stroke='none'"
        strJavaDoc = strJavaDoc + " font-family='" & ctl.FontName & "'"

        Select Case ctl.TextAlign
            Case 0
            Case 1
            Case 2
                strJavaDoc = strJavaDoc & " text-anchor='middle'"
            Case 3
                strJavaDoc = strJavaDoc & " text-anchor='end'"
            Case 4 'By datafields parameters
                strJavaDoc = strJavaDoc & " textLength='" & CShort(mdConverter.TwipToMm(ctl.Width)) & "'"
                strJavaDoc = strJavaDoc & " lengthAdjust='spacingAndGlyphs'"
        End Select

        ' The Java string is closed and reopened around a concatenation. At run time the element's
        ' content is the request parameter value, whereas the SVG above holds the literal control
        ' name.
        strJavaDoc = strJavaDoc & ">" & WQuort & " + " & javaEscapedParameter(ctl.Name) & " + " & WQuort & "</text>" & WQuort & ");" & vbCrLf

        If ctl.Section = enumSection.Detail Then
            ' The first copy is already emitted above, so the loop adds only the count minus one
            ' further copies. A count of 1 or less produces a single copy.
            If llngDetailSectionRepeatCount > 1 Then
                For lngDetailCount = 1 To llngDetailSectionRepeatCount - 1
                    ' Each copy moves down by whole detail heights. For example, with a control
                    ' top of 100 twips, a detail height of 1440 and a repeat count of 3, the
                    ' copies sit at 100+1440 and 100+2880 twips past the section top.
                    lngTop = CShort(mdConverter.TwipToMm(lngTopPoj(ctl.Section) + ctl.Top + sectionHeightList(enumSection.Detail) * lngDetailCount))
                    myTextBox = myTextBox & "<text x=" & WQuort & lngLeft & WQuort
                    myTextBox = myTextBox & " y=" & WQuort & lngTop & WQuort
                    myTextBox = myTextBox & " font-size=" & WQuort & CShort(mdConverter.TwipToMm(ctl.Height)) & WQuort
                    myTextBox = myTextBox & " width=" & WQuort & CShort(mdConverter.TwipToMm(ctl.Width)) & WQuort
                    myTextBox = myTextBox & " fill=" & WQuort & "black" & WQuort
                    myTextBox = myTextBox & " stroke=" & WQuort & "none" & WQuort
                    myTextBox = myTextBox & " font-family=" & WQuort & "'" & ctl.FontName & "'" & WQuort
                    Select Case ctl.TextAlign
                        Case 0
                        Case 1
                        Case 2
                            myTextBox = myTextBox & " text-anchor=" & WQuort & "middle" & WQuort
                        Case 3
                            myTextBox = myTextBox & " text-anchor=" & WQuort & "end" & WQuort
                        Case 4 'By datafields parameters
                            myTextBox = myTextBox & " textLength=" & WQuort & CShort(mdConverter.TwipToMm(ctl.Width)) & WQuort
                            myTextBox = myTextBox & " lengthAdjust=" & WQuort & "spacingAndGlyphs" & WQuort
                    End Select
                    myTextBox = myTextBox & ">" & ctl.Name & "</text>" & vbCrLf

                    strJavaDoc = strJavaDoc + "            out.println(" & WQuort & "<text x='" & lngLeft & "' y='" & lngTop & "'"
                    strJavaDoc = strJavaDoc & " font-size='" & CShort(mdConverter.TwipToMm(ctl.Height)) & "'"
                    strJavaDoc = strJavaDoc & " width='" & CShort(mdConverter.TwipToMm(ctl.Width)) & "'"
                    strJavaDoc = strJavaDoc + " fill='black'"
                    strJavaDoc = strJavaDoc + " stroke='none'"
                    strJavaDoc = strJavaDoc + " font-family='" & ctl.FontName & "'"

                    Select Case ctl.TextAlign
                        Case 0
                        Case 1
                        Case 2
                            strJavaDoc = strJavaDoc & " text-anchor='middle'"
                        Case 3
                            strJavaDoc = strJavaDoc & " text-anchor='end'"
                        Case 4 'By datafields parameters
                            strJavaDoc = strJavaDoc & " textLength='" & CShort(mdConverter.TwipToMm(ctl.Width)) & "'"
                            strJavaDoc = strJavaDoc & " lengthAdjust='spacingAndGlyphs'"
                    End Select

                    strJavaDoc = strJavaDoc & ">" & WQuort & " + " & javaEscapedParameter(ctl.Name) & " + " & WQuort & "</text>" & WQuort & ");" & vbCrLf
                Next
            End If
        End If

        SVFField = Nothing
        Return myTextBox
    End Function

    ''' <summary>
    ''' Returns Java source that reads the named request parameter and replaces &amp;, &lt; and &gt;
    ''' with entities. The &amp; replacement runs first, so the ampersands introduced by the later
    ''' replacements are not escaped again. String.valueOf turns a missing parameter into the text
    ''' "null".
    ''' </summary>
    Private Function javaEscapedParameter(ByVal name As String) As String
        Dim q As String = """"
        Return "String.valueOf(request.getParameter(" & q & name & q & "))" & _
            ".replace(" & q & "&" & q & ", " & q & "&amp;" & q & ")" & _
            ".replace(" & q & "<" & q & ", " & q & "&lt;" & q & ")" & _
            ".replace(" & q & ">" & q & ", " & q & "&gt;" & q & ")"
    End Function
End Class
