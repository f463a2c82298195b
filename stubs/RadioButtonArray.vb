' Stand-in for the VB6 compatibility library's RadioButtonArray
' (Microsoft.VisualBasic.Compatibility.VB6), which these machines lack: the form's option buttons
' by their VB6 index.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' Unlike the library's RadioButtonArray, this stub declares no button events; it only maps
    ''' indexes to buttons.
    ''' </summary>
    Public Class RadioButtonArray
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly buttons As New System.Collections.Generic.Dictionary(Of Short, System.Windows.Forms.RadioButton)

        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            Container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal o As System.Windows.Forms.RadioButton, ByVal Index As Short)
            buttons(Index) = o
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As System.Windows.Forms.RadioButton
            Get
                Return buttons(Index)
            End Get
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
