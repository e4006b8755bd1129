''' <summary>
''' Dialog that collects an executable path in TextBoxApp and a label in TextBoxText, filled by
''' browsing, typing or a ComboBoxQuick preset. The caller reads the two fields once OK or Cancel
''' has set DialogResult.
''' </summary>
Public Class KeyAssigner

    Private Sub KeyAssigner_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Index 0 has no case in the preset handler, so the fields keep their initial contents
        ' when the dialog opens.
        ComboBoxQuick.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Using myselectfile As New SelectFile("")
            ' Only a non-cancelled pick replaces the path; cancelling keeps the current text.
            If (myselectfile.ShowDialog <> DialogResult.Cancel) Then TextBoxApp.Text = myselectfile.FileName
        End Using
    End Sub

    Private Sub MenuItemOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemOK.Click
        ' Setting DialogResult before Close lets the caller of ShowDialog tell OK from Cancel.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub MenuItemCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Function GetAppPath() As String
        ' CodeBase is a file URI; LocalPath turns it into a file system path, and GetDirectoryName
        ' strips the file name, leaving this assembly's folder.
        Return System.IO.Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).LocalPath)
    End Function

    Private Sub ComboBoxQuick_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxQuick.SelectedIndexChanged
        ' Presets 1 to 3 point at an executable in the same folder as this program. Any other
        ' index changes nothing, so earlier edits survive.
        Select Case ComboBoxQuick.SelectedIndex
            Case 1
                TextBoxApp.Text = GetAppPath() & "\TFDShowTF.exe"
                TextBoxText.Text = "TouchFlo"
            Case 2
                TextBoxApp.Text = GetAppPath() & "\TFDHideTF.exe"
                TextBoxText.Text = "Today"
            Case 3
                TextBoxApp.Text = GetAppPath() & "\TFDCloseTF.exe"
                TextBoxText.Text = "Today"
        End Select
     End Sub

End Class
