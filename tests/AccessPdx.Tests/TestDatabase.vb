''' <summary>
''' Writes a database file in the Access stand-in's format into a new folder, and drives Form1 as
''' a user does: the file dialog answers with that file.
''' </summary>
Friend Class TestDatabase
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly FileName As String = Path.Combine(Folder, "test.mdb")

    ''' <summary>
    ''' reports: one XML fragment a report, its Printer, Section and control elements.
    ''' </summary>
    Public Sub New(ParamArray reports() As String)
        Directory.CreateDirectory(Folder)
        File.WriteAllText(FileName, "<Database>" & String.Join("", reports) & "</Database>")
    End Sub

    Public Shared Function Report(name As String, body As String) As String
        Return "<Report Name=""" & name & """>" & body & "</Report>"
    End Function

    Public Function Output(report As String, ext As String) As String
        Return Path.Combine(Folder, report & "." & ext)
    End Function

    Public Shared Function Shown() As Form1
        Dim form As New Form1
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' レポート取得 on this file; Nothing stands for a cancelled dialog.
    ''' </summary>
    Public Shared Sub Fetch(form As Form1, file As String)
        form.dlgCommonDialog = New PickedFile(file)
        form.Command2.PerformClick()
    End Sub

    ''' <summary>
    ''' レポート取得 and 作成 on a new window; returns the .pxd, Nothing where none was written.
    ''' </summary>
    Public Function Convert(report As String, Optional setUp As Action(Of Form1) = Nothing, Optional messages As List(Of String) = Nothing) As String
        Using form = Shown()
            setUp?.Invoke(form)
            Fetch(form, FileName)
            form.cmdConvert.PerformClick()
            messages?.AddRange(form.lstMessage.Items.Cast(Of String)())
            Return If(File.Exists(Output(report, "pxd")), File.ReadAllText(Output(report, "pxd"), Text.Encoding.GetEncoding("Shift_JIS")), Nothing)
        End Using
    End Function

    Private Class PickedFile
        Inherits AxMSComDlg.AxCommonDialog
        Private ReadOnly picked As String

        Public Sub New(picked As String)
            Me.picked = picked
        End Sub

        Public Overrides Sub ShowOpen()
            If picked IsNot Nothing Then FileName = picked
        End Sub
    End Class
End Class
