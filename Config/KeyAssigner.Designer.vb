<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KeyAssigner
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItemOK = New System.Windows.Forms.MenuItem
        Me.MenuItemCancel = New System.Windows.Forms.MenuItem
        Me.LabelAssign = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBoxQuick = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBoxApp = New System.Windows.Forms.TextBox
        Me.TextBoxText = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItemOK)
        Me.mainMenu1.MenuItems.Add(Me.MenuItemCancel)
        '
        'MenuItemOK
        '
        Me.MenuItemOK.Text = "OK"
        '
        'MenuItemCancel
        '
        Me.MenuItemCancel.Text = "Cancel"
        '
        'LabelAssign
        '
        Me.LabelAssign.Location = New System.Drawing.Point(0, 2)
        Me.LabelAssign.Name = "LabelAssign"
        Me.LabelAssign.Size = New System.Drawing.Size(240, 20)
        Me.LabelAssign.Text = "Assign SoftKey"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 20)
        Me.Label1.Text = "App:"
        '
        'ComboBoxQuick
        '
        Me.ComboBoxQuick.Items.Add("Quick assignments...")
        Me.ComboBoxQuick.Items.Add("Show TouchFlo")
        Me.ComboBoxQuick.Items.Add("Hide TouchFlo")
        Me.ComboBoxQuick.Items.Add("Close TouchFlo")
        Me.ComboBoxQuick.Location = New System.Drawing.Point(2, 24)
        Me.ComboBoxQuick.Name = "ComboBoxQuick"
        Me.ComboBoxQuick.Size = New System.Drawing.Size(195, 22)
        Me.ComboBoxQuick.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(0, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 20)
        Me.Label3.Text = "Text:"
        '
        'TextBoxApp
        '
        Me.TextBoxApp.Location = New System.Drawing.Point(34, 55)
        Me.TextBoxApp.Name = "TextBoxApp"
        Me.TextBoxApp.Size = New System.Drawing.Size(163, 21)
        Me.TextBoxApp.TabIndex = 5
        '
        'TextBoxText
        '
        Me.TextBoxText.Location = New System.Drawing.Point(34, 82)
        Me.TextBoxText.Name = "TextBoxText"
        Me.TextBoxText.Size = New System.Drawing.Size(163, 21)
        Me.TextBoxText.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(199, 55)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 20)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "..."
        '
        'KeyAssigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBoxText)
        Me.Controls.Add(Me.TextBoxApp)
        Me.Controls.Add(Me.ComboBoxQuick)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelAssign)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "KeyAssigner"
        Me.Text = "TouchFlo Detacher Config"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelAssign As System.Windows.Forms.Label
    Friend WithEvents MenuItemOK As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemCancel As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxQuick As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxApp As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxText As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
