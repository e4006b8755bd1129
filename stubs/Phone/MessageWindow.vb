' Stand-in for Microsoft.WindowsCE.Forms (MessageWindow, Message), the phone's hidden message window, which
' this machine lacks. Other processes reach a MessageWindow by its Text: here a FIFO of that name in the
' temporary folder (/tmp), where each line "msg wparam lparam" (decimal) is one posted message. WndProc gets
' each message on the thread that made the window.
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms

Namespace Microsoft.WindowsCE.Forms

    Public Structure Message
        Public Msg As Integer
        Public WParam As IntPtr
        Public LParam As IntPtr
    End Structure

    Public Class MessageWindow
        Private Declare Function mkfifo Lib "libc" (ByVal path As String, ByVal mode As Integer) As Integer

        Private ReadOnly _context As New WindowsFormsSynchronizationContext
        Private _text As String

        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                Dim listener As New Thread(AddressOf Listen)
                listener.IsBackground = True
                listener.Start(Path.Combine(Path.GetTempPath, value))
            End Set
        End Property

        Private Sub Listen(ByVal fifo As Object)
            mkfifo(CStr(fifo), &O600)
            Do
                ' Opening waits for a sender; the end of its text ends this round.
                Using reader As New StreamReader(CStr(fifo))
                    Dim line As String = reader.ReadLine
                    Do Until line Is Nothing
                        Dim parts() As String = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        Dim msg, wparam, lparam As Integer
                        If parts.Length = 3 AndAlso Integer.TryParse(parts(0), msg) AndAlso _
                           Integer.TryParse(parts(1), wparam) AndAlso Integer.TryParse(parts(2), lparam) Then
                            _context.Post(AddressOf Deliver, New Message With {.Msg = msg, .WParam = New IntPtr(wparam), .LParam = New IntPtr(lparam)})
                        End If
                        line = reader.ReadLine
                    Loop
                End Using
            Loop
        End Sub

        Private Sub Deliver(ByVal message As Object)
            WndProc(CType(message, Message))
        End Sub

        Protected Overridable Sub WndProc(ByRef m As Message)
        End Sub
    End Class

End Namespace
