''' <summary>
''' Lets the user pick a file, for a soft key's application. The argument is the folder to start in.
''' </summary>
Public Class SelectFile
    Private _dialog As New OpenFileDialog

    Public Sub New(ByVal startFolder As String)
        _dialog.InitialDirectory = startFolder
    End Sub

    Public Function ShowDialog() As DialogResult
        Return _dialog.ShowDialog()
    End Function

    Public ReadOnly Property FileName() As String
        Get
            Return _dialog.FileName
        End Get
    End Property
End Class
