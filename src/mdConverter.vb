Option Strict Off
Option Explicit On

Imports stdole
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Converts report layout values: it maps a byte border-style code to a line-type digit string, and
''' it scales a twip length to millimetres.
''' </summary>
Module mdConverter

    ''' <summary>
    ''' Values 4 and 5 both give "1"; 0 and anything above 7 fall back to "0".
    ''' </summary>
    Function getLineTypeStr(ByRef bytBorderStyle As Byte) As String

        ' The parameter is never written, so the caller's byte stays unchanged, and the result is
        ' always one digit from 0 to 5.
        Select Case bytBorderStyle
            Case 1
                getLineTypeStr = CStr(0)
            Case 2
                getLineTypeStr = CStr(3)
            Case 3
                getLineTypeStr = CStr(2)
            Case 4
                getLineTypeStr = CStr(1)
            Case 5
                getLineTypeStr = CStr(1)
            Case 6
                getLineTypeStr = CStr(4)
            Case 7
                getLineTypeStr = CStr(5)
            Case Else
                getLineTypeStr = CStr(0)
        End Select

    End Function

    ''' <summary>
    ''' Example: 1440 gives 1440 * 100 / 566.87, about 254.0.
    ''' </summary>
    Function TwipToMm(ByVal TW As Double) As Double
        ' The scaling is linear, so 0 gives 0 and -1440 gives about -254.0.
        TwipToMm = TW * 100 / 566.87
    End Function
End Module
