<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TFDetachSvc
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TimerHide = New System.Windows.Forms.Timer()
        Me.TimerShowDelay = New System.Windows.Forms.Timer()
        Me.TimerLaunchApp = New System.Windows.Forms.Timer()
        Me.SuspendLayout()
        '
        'TimerHide
        '
        Me.TimerHide.Interval = 10
        '
        'TimerShowDelay
        '
        Me.TimerShowDelay.Interval = 5000
        '
        'TFDetachSvc
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MinimizeBox = False
        Me.Name = "TFDetachSvc"
        Me.Text = "TFDetachSvc"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TimerHide As System.Windows.Forms.Timer
    Friend WithEvents TimerShowDelay As System.Windows.Forms.Timer
    Friend WithEvents TimerLaunchApp As System.Windows.Forms.Timer

End Class
