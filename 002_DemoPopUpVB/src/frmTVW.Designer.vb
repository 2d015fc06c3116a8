Partial Class frmTVW
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents tvw As System.Windows.Forms.TreeView
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tvw = New System.Windows.Forms.TreeView()
        Me.SuspendLayout()
        '
        'tvw
        '
        Me.tvw.BackColor = System.Drawing.Color.FloralWhite
        Me.tvw.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvw.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tvw.ImageIndex = -1
        Me.tvw.Location = New System.Drawing.Point(1, 1)
        Me.tvw.Name = "tvw"
        Me.tvw.SelectedImageIndex = -1
        Me.tvw.Size = New System.Drawing.Size(198, 184)
        Me.tvw.TabIndex = 0
        '
        'frmTVW
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Desktop
        Me.ClientSize = New System.Drawing.Size(200, 186)
        Me.ControlBox = False
        Me.Controls.Add(Me.tvw)
        Me.DockPadding.All = 1
        Me.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmTVW"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub

End Class
