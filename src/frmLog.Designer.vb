Partial Class frmLog
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbLogView As System.Windows.Forms.ListBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lbLogView = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'lbLogView
        '
        Me.lbLogView.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lbLogView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbLogView.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lbLogView.Name = "lbLogView"
        Me.lbLogView.TabIndex = 0
        '
        'frmLog
        '
        Me.ClientSize = New System.Drawing.Size(400, 240)
        Me.Controls.Add(Me.lbLogView)
        Me.Name = "frmLog"
        Me.Text = "LogView - Gesendete Nachrichten"
        Me.ResumeLayout(False)

    End Sub

End Class
