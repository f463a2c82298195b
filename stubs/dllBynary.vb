' Stand-in for the outside file writer dllBynary (ClsBynary / ClsBynaryClass), which these
' machines lack. PutBynary writes the text to the file as Shift_JIS bytes, the encoding that the
' .pxd's XML declaration names, replacing what was there.
Namespace dllBynary

    Public Interface ClsBynary
        Function PutBynary(ByRef strFileName As String, ByRef strData As String, ByRef lngMode As Integer) As Integer
    End Interface

    Public Class ClsBynaryClass
        Implements ClsBynary

        ''' <summary>
        ''' lngMode is the write mode that the program passes, 1 (overwrite), the only one it uses.
        ''' Returns the number of bytes written.
        ''' </summary>
        Public Function PutBynary(ByRef strFileName As String, ByRef strData As String, ByRef lngMode As Integer) As Integer Implements ClsBynary.PutBynary
            Dim bytData() As Byte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strData)
            System.IO.File.WriteAllBytes(strFileName, bytData)
            Return bytData.Length
        End Function
    End Class

End Namespace
