Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Holds three Integer functions that each take a file name, and none of them assigns a result, so
''' each returns zero.
''' </summary>
Module mdCrystal
    Function getMainReportSectionNum(ByVal argFile As String) As Integer

    End Function

    Function getMainReportPageNum(ByVal argFile As String) As Integer

    End Function

    Function getReportGroupCount(ByVal argFile As String) As Integer

    End Function
End Module
