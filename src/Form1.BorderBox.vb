' Turns a report control's border into SVG rect markup and, in step, appends matching Java
' out.println statements to the shared strJavaDoc string. The label routine returns the SVG text,
' and the text box routine only supplies its own box before delegating to it. Detail-section
' controls are drawn llngDetailSectionRepeatCount times, each copy shifted down by the detail
' section height. Callers must use both outputs, since strJavaDoc grows on every call.
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	'' МЕТОД: convertLabel2SVFBox
	'' Описание: Метод конвертации линии(Label c Backstyle=1) в объект класса SVFBox
	'' Аргументы: ctl[IN] -  ссылка на объект линия(Label c Backstyle=1)
	'' Возвращаемые значения: строка с текстом SVG
	'' История:
	''  2009.04.16 - Разработка метода
	Private Function convertLabel2SVFBox(ByRef ctl As Access.Control, Optional ByVal svfb As SVFBox = Nothing) As String
		Dim oConv As New Converter
		convertLabel2SVFBox = ""

		Dim res As String
		
		Dim i As Integer
		
		' A borderless control returns the empty string and leaves strJavaDoc unchanged.
		If ctl.BorderStyle = 0 Then
			Exit Function
		End If
		
		' The box is read from the label only when the caller passed none.
		If svfb Is Nothing Then svfb = oConv.getSVFBoxFromLabel(ctl)

		' X is the report left margin plus X1 and Y is the section top from lngTopPoj plus Y1.
		' Width and height are X2-X1 and Y2-Y1. Each sum goes through TwipToMm and then CShort,
		' which rounds to nearest (ties to even) and throws OverflowException outside the Short
		' range.
		res = ("<rect x=" & WQuort & CShort(mdConverter.TwipToMm(RptLeftMargin + svfb.X1)) & WQuort & " y=" & WQuort & CShort(mdConverter.TwipToMm(lngTopPoj(ctl.Section) + svfb.Y1)) & WQuort & " width=" & WQuort & CShort(mdConverter.TwipToMm(svfb.X2 - svfb.X1)) & WQuort & " height=" & WQuort & CShort(mdConverter.TwipToMm(svfb.Y2 - svfb.Y1)) & WQuort & " fill=" & WQuort & "none" & WQuort & " stroke=" & WQuort & "black" & WQuort & " stroke-width=" & WQuort & "10" & WQuort)
		' Carries the same geometry with single-quoted attributes, so the markup can sit inside
		' the Java string literal that WQuort delimits.
		strJavaDoc = (strJavaDoc & "            out.println(" & WQuort & "<rect x='" & CShort(mdConverter.TwipToMm(RptLeftMargin + svfb.X1)) & "' y='" & CShort(mdConverter.TwipToMm(lngTopPoj(ctl.Section) + svfb.Y1)) & "' width='" & CShort(mdConverter.TwipToMm(svfb.X2 - svfb.X1)) & "' height='" & CShort(mdConverter.TwipToMm(svfb.Y2 - svfb.Y1)) & "' fill='none' stroke='black' stroke-width='10'")
		' LineType picks the dash pattern. Values 0, 5 and any unmatched value add no dasharray,
		' which leaves a solid stroke.
		Select Case svfb.LineType
			Case 0 'transparent
			Case 3 'dot lines
				res = (res & " stroke-dasharray=" & WQuort & "30,30" & WQuort)
				strJavaDoc = (strJavaDoc & " stroke-dasharray='30,30'")
			Case 2 'dash-dot lines
				res = (res & " stroke-dasharray=" & WQuort & "20,20" & WQuort)
				strJavaDoc = (strJavaDoc & " stroke-dasharray='20,20'")
			Case 1 'dash lines
				res = (res & " stroke-dasharray=" & WQuort & "10,10" & WQuort)
				strJavaDoc = (strJavaDoc & " stroke-dasharray='10,10'")
			Case 4 'dash-dot-dot lines
				res = (res & " stroke-dasharray=" & WQuort & "20,10" & WQuort)
				strJavaDoc = (strJavaDoc & " stroke-dasharray='20,10'")
			Case 5
		End Select
		
		res = res & " />" & vbNewLine
		' Closes both the rect element and the println call.
		strJavaDoc = (strJavaDoc & " />" & WQuort & ");" & vbNewLine)
    
		
		If ctl.Section = enumSection.Detail Then
			
			If llngDetailSectionRepeatCount > 1 Then
				
				' With a repeat count of 3 and a detail height of 500 twips, i=1 and i=2 add
				' copies at Y1+500 and Y1+1000, giving three rects in all. A count of 0 or 1 draws
				' only the first.
				For i = 1 To (llngDetailSectionRepeatCount - 1)
					
					res = (res & "<rect x=" & WQuort & CShort(mdConverter.TwipToMm(RptLeftMargin + svfb.X1)) & WQuort & " y=" & WQuort & CShort(mdConverter.TwipToMm(lngTopPoj(ctl.Section) + svfb.Y1 + sectionHeightList(enumSection.Detail) * i)) & WQuort & " width=" & WQuort & CShort(mdConverter.TwipToMm(svfb.X2 - svfb.X1)) & WQuort & " height=" & WQuort & CShort(mdConverter.TwipToMm(svfb.Y2 - svfb.Y1)) & WQuort & " fill=" & WQuort & "none" & WQuort & " stroke=" & WQuort & "black" & WQuort & " stroke-width=" & WQuort & "10" & WQuort)
					strJavaDoc = (strJavaDoc & "            out.println(" & WQuort & "<rect x='" & CShort(mdConverter.TwipToMm(RptLeftMargin + svfb.X1)) & "' y='" & CShort(mdConverter.TwipToMm(lngTopPoj(ctl.Section) + svfb.Y1 + sectionHeightList(enumSection.Detail) * i)) & "' width='" & CShort(mdConverter.TwipToMm(svfb.X2 - svfb.X1)) & "' height='" & CShort(mdConverter.TwipToMm(svfb.Y2 - svfb.Y1)) & "' fill='none' stroke='black' stroke-width='10'")
					
					' Mirrors the pattern choice above, so a change must be made in both places or
					' the repeated rows will differ from the first.
					Select Case svfb.LineType
						Case 0 'transparent
						Case 3 'dot lines
							res = (res & " stroke-dasharray=" & WQuort & "30,30" & WQuort)
							strJavaDoc = (strJavaDoc & " stroke-dasharray='30,30'")
						Case 2 'dash-dot lines
							res = (res & " stroke-dasharray=" & WQuort & "20,20" & WQuort)
							strJavaDoc = (strJavaDoc & " stroke-dasharray='20,20'")
						Case 1 'dash lines
							res = (res & " stroke-dasharray=" & WQuort & "10,10" & WQuort)
							strJavaDoc = (strJavaDoc & " stroke-dasharray='10,10'")
						Case 4 'dash-dot-dot lines
							res = (res & " stroke-dasharray=" & WQuort & "20,10" & WQuort)
							strJavaDoc = (strJavaDoc & " stroke-dasharray='20,10'")
						Case 5
					End Select
					
					res = res & " />" & vbNewLine
					strJavaDoc = (strJavaDoc & " />" & WQuort & ");" & vbNewLine)
				Next i
			End If
		End If
		
		' Clears only the local parameter, because svfb is passed ByVal.
		svfb = Nothing
		
		convertLabel2SVFBox = res
	End Function

	' テキストボックスの枠線を、ラベルと同じく Box に変換する
	Private Function convertTextBox2SVFBox(ByRef ctl As Access.Control) As String
		' The box comes from getSVFBoxFromTextBox, so the label extraction in the shared routine
		' is skipped.
		convertTextBox2SVFBox = convertLabel2SVFBox(ctl, New Converter().getSVFBoxFromTextBox(ctl))
	End Function
End Class
