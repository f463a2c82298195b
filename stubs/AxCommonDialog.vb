' Stand-in for the common-dialog ActiveX control (AxMSComDlg.AxCommonDialog); there is no COM on
' these machines. Like the ActiveX it shows nothing on the form; ShowOpen hands on to Windows
' Forms' OpenFileDialog.
Namespace AxMSComDlg

    Public Class AxCommonDialog
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>
        ''' The ActiveX's saved state from the form's resources; the stand-in keeps it unread.
        ''' </summary>
        Public Property OcxState As System.Windows.Forms.AxHost.State
        Public Property FileName As String = ""
        Public Property Filter As String = ""

        Public Sub New()
            Visible = False
        End Sub

        ''' <summary>
        ''' Shows the open dialog. FileName is the chosen file, and stays as it was when the dialog
        ''' is cancelled.
        ''' </summary>
        Public Overridable Sub ShowOpen()
            Using dlg As New System.Windows.Forms.OpenFileDialog
                dlg.FileName = FileName
                dlg.Filter = Filter
                If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then FileName = dlg.FileName
            End Using
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
