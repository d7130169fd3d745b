' Stand-in for the Windows Mobile SDK's picture picker, which only the phone has. It holds just
' what Form1 calls and hands the work on to the desktop's OpenFileDialog. A cancelled choice
' leaves FileName empty.
Namespace Microsoft.WindowsMobile.Forms

    Public Class SelectPictureDialog
        Implements System.IDisposable

        Private ReadOnly dialog As New System.Windows.Forms.OpenFileDialog()

        Public Property Filter As String
            Get
                Return dialog.Filter
            End Get
            Set(ByVal value As String)
                dialog.Filter = value
            End Set
        End Property

        Public ReadOnly Property FileName As String
            Get
                Return dialog.FileName
            End Get
        End Property

        Public Function ShowDialog() As System.Windows.Forms.DialogResult
            Return dialog.ShowDialog()
        End Function

        Public Sub Dispose() Implements System.IDisposable.Dispose
            dialog.Dispose()
        End Sub
    End Class

End Namespace
