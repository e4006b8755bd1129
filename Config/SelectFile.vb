''' <summary>
''' Lets the user pick a file, for a soft key's application. The argument is the folder to start in.
''' </summary>
Public Class SelectFile
    Implements IDisposable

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

    Public Sub Dispose() Implements IDisposable.Dispose
        _dialog.Dispose()
    End Sub
End Class
