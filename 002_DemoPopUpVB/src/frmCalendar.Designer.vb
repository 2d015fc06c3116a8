Partial Class frmCalendar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
	Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar
		Me.SuspendLayout()
		'
		'MonthCalendar1
		'
		Me.MonthCalendar1.Location = New System.Drawing.Point(2, 2)
		Me.MonthCalendar1.Name = "MonthCalendar1"
		Me.MonthCalendar1.TabIndex = 0
		'
		'frmCalendar
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(196, 159)
		Me.ControlBox = False
		Me.Controls.Add(Me.MonthCalendar1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "frmCalendar"
		Me.ShowInTaskbar = False
		Me.Text = " "
		Me.ResumeLayout(False)

	End Sub

End Class
