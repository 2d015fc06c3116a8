Partial Class frmDataGrid
    Inherits System.Windows.Forms.Form

    'Component overrides dispose to clean up the component list.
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
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
	Friend WithEvents lblBook As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label
		Me.ListBox1 = New System.Windows.Forms.ListBox
		Me.lblBook = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.LightSlateGray
		Me.Label1.ForeColor = System.Drawing.Color.White
		Me.Label1.Location = New System.Drawing.Point(0, 20)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(124, 20)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "See also:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ListBox1
		'
		Me.ListBox1.BackColor = System.Drawing.Color.FloralWhite
		Me.ListBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.ListBox1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ListBox1.Items.AddRange(New Object() {"Algorithms", "Borland C++ Builder 6 Developer's Guide", "C++ Analysis", "C++ for Beginners", "C++ Neural Networks", "C++ Performance Optimization", "C++ Programmer's Library", "C++ Programming Unleashed", "Teach Yourself Borland C++ In 14 Days"})
		Me.ListBox1.Location = New System.Drawing.Point(0, 42)
		Me.ListBox1.Name = "ListBox1"
		Me.ListBox1.Size = New System.Drawing.Size(202, 104)
		Me.ListBox1.TabIndex = 3
		'
		'lblBook
		'
		Me.lblBook.BackColor = System.Drawing.Color.AliceBlue
		Me.lblBook.Dock = System.Windows.Forms.DockStyle.Top
		Me.lblBook.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBook.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblBook.Location = New System.Drawing.Point(0, 0)
		Me.lblBook.Name = "lblBook"
		Me.lblBook.Size = New System.Drawing.Size(202, 20)
		Me.lblBook.TabIndex = 4
		Me.lblBook.Text = "book"
		Me.lblBook.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'frmDataGrid
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.LightSlateGray
		Me.ClientSize = New System.Drawing.Size(202, 146)
		Me.ControlBox = False
		Me.Controls.Add(Me.lblBook)
		Me.Controls.Add(Me.ListBox1)
		Me.Controls.Add(Me.Label1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "frmDataGrid"
		Me.ShowInTaskbar = False
		Me.ResumeLayout(False)

	End Sub

End Class
