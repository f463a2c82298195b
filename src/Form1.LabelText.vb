' Turns one Access label control into SVG text markup and returns it, while also appending
' matching Java out.println lines to the shared strJavaDoc buffer. Positions and sizes go from
' twips to millimetres through mdConverter.TwipToMm. The vertical offset comes from lngTopPoj for
' the control's section and the horizontal offset from RptLeftMargin. Detail-section labels are
' repeated down the page using llngDetailSectionRepeatCount and sectionHeightList. All of these
' form-level values must be filled in before the call.
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
#Region "Labelオブジェクト変換処理"
	''' <summary>
	''' Returns only the SVG string. The Java output builds up in strJavaDoc across calls, so each
	''' call adds to whatever earlier controls left there.
	''' </summary>
	Private Function convertLabel2SVFText(ByRef ctl As Access.Control) As String

		'Integers
		Dim i As Integer
		Dim lngLeft As Integer
		Dim lngTop As Integer

		'Strings
		Dim strSvgText As String

		'Objects
		Dim objText As SVFText
		Dim ocl As Converter

		strSvgText = ""

		ocl = New Converter

		objText = ocl.getSVFText(ctl)

		If (Opt(enumFormat.SVF).Checked = True) Then

			'svf

		Else

			'jasper

		End If

		' Section offset plus control top is summed in twips, then converted. CShort rounds to the
		' nearest whole number, with ties going to even, so 12.6 mm becomes 13. It overflows above
		' 32767.
		lngTop = CShort(mdConverter.TwipToMm(lngTopPoj(ctl.Section) + ctl.Top))

		lngLeft = CShort(mdConverter.TwipToMm(RptLeftMargin + ctl.Left))

		strSvgText = "<text x=" & WQuort & CStr(lngLeft) & WQuort

		strSvgText = strSvgText & " y=" & WQuort & CStr(lngTop) & WQuort

		' Font size is taken from the control's height, not from a font-size property.
		strSvgText = strSvgText & " font-size=" & WQuort & CStr(CShort(mdConverter.TwipToMm(ctl.Height))) & WQuort

		strSvgText = strSvgText & " width=" & WQuort & CStr(CShort(mdConverter.TwipToMm(ctl.Width))) & WQuort

		strSvgText = strSvgText & " fill=" & WQuort & "black" & WQuort
		strSvgText = strSvgText & " stroke=" & WQuort & "none" & WQuort

		' The family name is single-quoted inside the attribute so names containing spaces stay
		' one value.
		strSvgText = strSvgText & " font-family=" & WQuort & "'" & ctl.FontName & "'" & WQuort

		' TextAlign 0 and 1 add nothing, which leaves SVG's default start anchor. Case 4 sets
		' textLength to the control width so glyphs and gaps stretch to fill it.
		Select Case ctl.TextAlign
			Case 0

			Case 1 ' 左寄せ

			Case 2 ' 中央

				strSvgText = strSvgText & " text-anchor=" & WQuort & "middle" & WQuort

			Case 3 ' 右寄せ

				strSvgText = strSvgText & " text-anchor=" & WQuort & "end" & WQuort

			Case 4	'両端

				'spacingAndGlyphs
				'Specifies that an adjustment should be made to each glyph and spacing between glyphs so that the primary text is on a continuous path with the computed text length specified by the textLength attribute.

				strSvgText = strSvgText & " textLength=" & WQuort &
						CStr(CShort(mdConverter.TwipToMm(ctl.Width))) & WQuort
				strSvgText = strSvgText & " lengthAdjust=" & WQuort & "spacingAndGlyphs" & WQuort

		End Select


		' SecurityElement.Escape turns characters like < and & into entities so the caption cannot
		' break the markup.
		strSvgText = strSvgText & ">" & System.Security.SecurityElement.Escape(ctl.Caption) & "</text>" & vbCrLf

		' Attributes use single quotes here because the whole element sits inside a Java string
		' literal delimited by WQuort.
		strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<text x='" & lngLeft & "'" & " y='" & lngTop & "'"
		strJavaDoc = strJavaDoc & " font-size='" & CStr(CShort(mdConverter.TwipToMm(ctl.Height))) & "'"

		strJavaDoc = strJavaDoc & " width='" & CStr(CShort(mdConverter.TwipToMm(ctl.Width))) & "'"

		strJavaDoc = strJavaDoc & " fill='black'"
		strJavaDoc = strJavaDoc & " stroke='none'" '黒枠無し

		strJavaDoc = strJavaDoc & " font-family='" & ctl.FontName & "'"

		Select Case ctl.TextAlign
			Case 0

			Case 1 ' 左寄せ

			Case 2 ' 中央

				strJavaDoc = strJavaDoc & " text-anchor='middle'"

			Case 3 ' 右寄せ

				strJavaDoc = strJavaDoc & " text-anchor='end'"

			Case 4	'両端

				strJavaDoc = strJavaDoc & " textLength='" & CStr(CShort(mdConverter.TwipToMm(ctl.Width))) & "'"

				strJavaDoc = strJavaDoc & " lengthAdjust='spacingAndGlyphs'"

		End Select

		' Backslashes are doubled after escaping so the Java literal reproduces them.
		strJavaDoc = strJavaDoc & ">" & Replace(System.Security.SecurityElement.Escape(ctl.Caption), "\", "\\") & "</text>" & WQuort & ");" & vbCrLf


		' For a repeat count of 3, i runs 1 to 2. That adds two copies offset by one and two
		' detail-section heights, on top of the first element written above.
		If ctl.Section = enumSection.Detail Then

			If (llngDetailSectionRepeatCount > 1) Then

				For i = 1 To llngDetailSectionRepeatCount - 1

					lngTop = CShort(mdConverter.TwipToMm(lngTopPoj(ctl.Section) + ctl.Top + (sectionHeightList(enumSection.Detail) * i)))

					strSvgText = strSvgText & "<text x=" & WQuort & CStr(lngLeft) & WQuort

					strSvgText = strSvgText & " y=" & WQuort & CStr(lngTop) & WQuort

					strSvgText = strSvgText & " font-size=" & WQuort & CStr(CShort(mdConverter.TwipToMm(ctl.Height))) & WQuort

					strSvgText = strSvgText & " width=" & WQuort & CStr(CShort(mdConverter.TwipToMm(ctl.Width))) & WQuort

					strSvgText = strSvgText & " fill=" & WQuort & "black" & WQuort
					strSvgText = strSvgText & " stroke=" & WQuort & "none" & WQuort

					strSvgText = strSvgText & " font-family=" & WQuort & "'" & ctl.FontName & "'" & WQuort

					Select Case ctl.TextAlign

						Case 0

						Case 1 ' 左寄せ

						Case 2 ' 中央
							strSvgText = strSvgText & " text-anchor=" & WQuort & "middle" & WQuort

						Case 3 ' 右寄せ
							strSvgText = strSvgText & " text-anchor=" & WQuort & "end" & WQuort

						Case 4	'両端

							strSvgText = strSvgText & " textLength=" & WQuort &
									CStr(CShort(mdConverter.TwipToMm(ctl.Width))) & WQuort

							strSvgText = strSvgText & " lengthAdjust=" & WQuort & "spacingAndGlyphs" & WQuort

					End Select

					' The repeat index is appended to the caption, so "Name" at i = 2 is written
					' as "Name2".
					strSvgText = strSvgText & ">" & System.Security.SecurityElement.Escape(ctl.Caption) & i & "</text>" & vbCrLf

					strJavaDoc = strJavaDoc & "            out.println(" & WQuort & "<text x='" & lngLeft & "'" & " y='" & lngTop & "'"
					strJavaDoc = strJavaDoc & " font-size='" & CStr(CShort(mdConverter.TwipToMm(ctl.Height))) & "'"

					strJavaDoc = strJavaDoc & " width='" & CStr(CShort(mdConverter.TwipToMm(ctl.Width))) & "'"

					strJavaDoc = strJavaDoc & " fill='black'"
					strJavaDoc = strJavaDoc & " stroke='none'"

					strJavaDoc = strJavaDoc & " font-family='" & ctl.FontName & "'"

					Select Case ctl.TextAlign

						Case 0

						Case 1 ' 左寄せ

						Case 2 ' 中央
							strJavaDoc = strJavaDoc & " text-anchor='middle'"

						Case 3 ' 右寄せ
							strJavaDoc = strJavaDoc & " text-anchor='end'"

						Case 4	'両端

							strJavaDoc = strJavaDoc & " textLength='" &
								CStr(CShort(mdConverter.TwipToMm(ctl.Width))) & "'"
							strJavaDoc = strJavaDoc & " lengthAdjust='spacingAndGlyphs'"

					End Select

					' The Java copy gets the same index suffix, so both outputs stay in step.
					strJavaDoc = strJavaDoc & ">" & Replace(System.Security.SecurityElement.Escape(ctl.Caption), "\", "\\") & i & "</text>" & WQuort & ");" & vbCrLf

				Next
			End If
		End If

		objText = Nothing

		Return strSvgText

	End Function

#End Region

End Class
