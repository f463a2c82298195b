' Turns an Access label control into an SVG <text> element string, and at the same time appends a
' matching Java out.println statement to the shared strJavaDoc buffer. Position and size come from
' twip values converted to millimetres and rounded to Short by CShort. A value beyond the Short
' range raises an overflow instead of wrapping. For a Detail section whose repeat count is above
' 1, extra copies are emitted, each shifted down by whole detail-section heights. The SVG text is
' returned, while the Java text is left to accumulate in strJavaDoc.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

	'Access.LabelからSVFTextへ変換します．
	Private Function convertLabel2SVFText2(ByRef ctl As Access.Control) As String
		Dim obj As New Converter
		Dim i, L, T As Integer
		Dim strSvgText As String = ""
		Dim objText As SVFText

		objText = obj.getSVFText(ctl)
		If Opt(enumFormat.SVF).Checked = True Then
		Else
		End If

		' The vertical position is the control's Top plus the top offset that lngTopPoj stores for
		' its section. The horizontal position is the control's Left plus RptLeftMargin.
		T = CShort(mdConverter.TwipToMm(lngTopPoj(ctl.Section) + ctl.Top))
		L = CShort(mdConverter.TwipToMm(RptLeftMargin + ctl.Left))

		strSvgText = "<text x=" & WQuort & L & WQuort
		strSvgText = strSvgText & " y=" & WQuort & T & WQuort
		strSvgText = strSvgText & " font-size=" & WQuort & CShort(mdConverter.TwipToMm(ctl.Height)) & WQuort
		strSvgText = strSvgText & " width=" & WQuort & CShort(mdConverter.TwipToMm(ctl.Width)) & WQuort

		'Access.Labelにはフィールドが無い為フィールドに格納されている色等を取得する事が出来ない
		'for Access.Label
		'label似は色指定がない。
		strSvgText = strSvgText & " fill=" & WQuort & "black" & WQuort
		strSvgText = strSvgText & " stroke=" & WQuort & "none" & WQuort

		'font-family
		strSvgText = strSvgText & " font-family=" & WQuort & "'" & ctl.FontName & "'" & WQuort
		' TextAlign 0 and 1 add no attribute, so SVG's default start anchor applies to them.
		Select Case ctl.TextAlign
			'Microsoftのヘルプでは
			'0 = Variant の設定に従う
			'1 = 左詰め
			'2 = 中央
			'3 = 右詰め
			'4 = 両端揃え
			'但し、ちゃんと値を見てみると
			'1 = 左詰め
			'2 = 中央
			'3 = 右詰め
			'4 = 両端揃え
			Case 0
			Case 1
			Case 2
				strSvgText = strSvgText & " text-anchor=" & WQuort & "middle" & WQuort
			Case 3
				strSvgText = strSvgText & " text-anchor=" & WQuort & "end" & WQuort
			' For justified text, textLength is set to the control width, and spacingAndGlyphs
			' stretches both spacing and glyphs to fill that width exactly.
			Case 4
				'両端
				strSvgText = strSvgText & " textLength=" & WQuort & CShort(mdConverter.TwipToMm(ctl.Width)) & WQuort
				strSvgText = strSvgText & " lengthAdjust=" & WQuort & "spacingAndGlyphs" & WQuort
		End Select
		' Escape replaces XML-special characters in the caption, so the caption cannot break the
		' surrounding markup.
		strSvgText = strSvgText & ">" & System.Security.SecurityElement.Escape(ctl.Caption) & "</text>" & vbNewLine

		'出力
		'名称<text x='1' y='1' font-size='10' font-weight="normal" text-anchor='middle'>課題名</text>
		strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<text x='" & L & "' y='" & T & "'"
		' The Java copy uses single-quoted attributes so that they fit inside the double-quoted
		' println argument. Unlike the SVG string, font-family gets no extra inner quotes here.
		strJavaDoc = strJavaDoc & " font-size='" & CShort(mdConverter.TwipToMm(ctl.Height)) & "'"
		strJavaDoc = strJavaDoc & " width='" & CShort(mdConverter.TwipToMm(ctl.Width)) & "'"
		strJavaDoc = strJavaDoc & " fill='black'"
		strJavaDoc = strJavaDoc & " stroke='none'"
		strJavaDoc = strJavaDoc & " font-family='" & ctl.FontName & "'"

		Select Case ctl.TextAlign
			Case 0
			Case 1
			Case 2
				strJavaDoc = strJavaDoc & " text-anchor='middle'"
			Case 3
				strJavaDoc = strJavaDoc & " text-anchor='end'"
			Case 4
				'両端揃え
				strJavaDoc = strJavaDoc & " textLength='" & CShort(mdConverter.TwipToMm(ctl.Width)) & "'"
				strJavaDoc = strJavaDoc & " lengthAdjust='spacingAndGlyphs'"

		End Select
		' Backslashes are doubled after XML escaping so they stay literal inside the Java string.
		' Any double quote in the caption has already become &quot;, which keeps the literal
		' closed.
		strJavaDoc = strJavaDoc & ">" & Replace(System.Security.SecurityElement.Escape(ctl.Caption), "\", "\\") & "</text>" & WQuort & ");" & vbNewLine

		'=================================================================================================
		'呼び出し元の繰り返し指定がある場合 
		If ctl.Section = enumSection.Detail Then
			'Section 0のDetailのみフィールドの繰り返し対応
			If llngDetailSectionRepeatCount > 1 Then
				' The first copy was emitted above, so this loop adds only count-1 more. For
				' example, a count of 3 gives i=1 and i=2, placed at Top plus one and two detail
				' heights.
				For i = 1 To llngDetailSectionRepeatCount - 1
					'繰り返し
					T = CShort(mdConverter.TwipToMm(lngTopPoj(ctl.Section) + ctl.Top + sectionHeightList(enumSection.Detail) * i))
					'名称<text x='1' y='1' font-size='10' font-weight="normal" text-anchor='middle'>課題名</text>
					strSvgText = strSvgText & "<text x=" & WQuort & L & WQuort
					strSvgText = strSvgText & " y=" & WQuort & T & WQuort
					strSvgText = strSvgText & " font-size=" & WQuort & CShort(mdConverter.TwipToMm(ctl.Height)) & WQuort
					strSvgText = strSvgText & " width=" & WQuort & CShort(mdConverter.TwipToMm(ctl.Width)) & WQuort

					'for Access.Label
					'label似は色指定がない。
					strSvgText = strSvgText & " fill=" & WQuort & "black" & WQuort
					strSvgText = strSvgText & " stroke=" & WQuort & "none" & WQuort

					'font-family
					strSvgText = strSvgText & " font-family=" & WQuort & "'" & ctl.FontName & "'" & WQuort
					Select Case ctl.TextAlign
						Case 0
						Case 1
						Case 2
							strSvgText = strSvgText & " text-anchor=" & WQuort & "middle" & WQuort
						Case 3
							strSvgText = strSvgText & " text-anchor=" & WQuort & "end" & WQuort
						Case 4
							'両端
							strSvgText = strSvgText & " textLength=" & WQuort & CShort(mdConverter.TwipToMm(ctl.Width)) & WQuort
							strSvgText = strSvgText & " lengthAdjust=" & WQuort & "spacingAndGlyphs" & WQuort
					End Select
					' The loop index is appended to the caption, so a caption of Name becomes
					' Name1, Name2 and so on for the repeated copies.
					strSvgText = strSvgText & ">" & System.Security.SecurityElement.Escape(ctl.Caption) & i & "</text>" & vbNewLine

					'出力
					'名称<text x='1' y='1' font-size='10' font-weight="normal" text-anchor='middle'>課題名</text>
					strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<text x='" & L & "' y='" & T & "'"
					strJavaDoc = strJavaDoc & " font-size='" & CShort(mdConverter.TwipToMm(ctl.Height)) & "'"
					strJavaDoc = strJavaDoc & " width='" & CShort(mdConverter.TwipToMm(ctl.Width)) & "'"
					strJavaDoc = strJavaDoc & " fill='black'"
					strJavaDoc = strJavaDoc & " stroke='none'"
					strJavaDoc = strJavaDoc & " font-family='" & ctl.FontName & "'"
					Select Case ctl.TextAlign
						Case 0
						Case 1
						Case 2
							strJavaDoc = strJavaDoc & " text-anchor='middle'"
						Case 3
							strJavaDoc = strJavaDoc & " text-anchor='end'"
						Case 4
							'両端揃え
							strJavaDoc = strJavaDoc & " textLength='" & CShort(mdConverter.TwipToMm(ctl.Width)) & "'"
							strJavaDoc = strJavaDoc & " lengthAdjust='spacingAndGlyphs'"

					End Select
					' This uses the same escaping and backslash doubling as the first Java line,
					' plus the appended index.
					strJavaDoc = strJavaDoc & ">" & Replace(System.Security.SecurityElement.Escape(ctl.Caption), "\", "\\") & i & "</text>" & WQuort & ");" & vbNewLine
				Next i
			End If
		End If
		objText = Nothing
		' Only the SVG markup is returned to the caller. The Java output has already been added to
		' strJavaDoc as a side effect.
		convertLabel2SVFText2 = strSvgText
	End Function
End Class
