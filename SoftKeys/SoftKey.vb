''' <summary>
''' A soft-key program, run when the soft key that Config assigned it is pressed: it tells the running
''' TouchFlo Detacher Service to show (TFDShowTF), hide (TFDHideTF) or close (TFDCloseTF) TouchFlo.
''' </summary>
Module SoftKey
    Declare Function FindWindow Lib "coredll" (ByVal lpClassName As IntPtr, ByVal lpWindowName As String) As IntPtr
    Declare Function PostMessage Lib "coredll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean

#If Show Then
    Const Command As Integer = 1
#ElseIf Hide Then
    Const Command As Integer = 2
#Else
    Const Command As Integer = 3
#End If

    Sub Main()
        ' The Service's hidden message window is found by its text alone; without it nothing is posted.
        Dim hwnd As IntPtr = FindWindow(IntPtr.Zero, "TFDSvcMessageQueue")
        If hwnd <> IntPtr.Zero Then
            PostMessage(hwnd, &H202, New IntPtr(1), New IntPtr(Command))
        End If
    End Sub
End Module
