Partial Class frmMain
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

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents popListBox As AlterS.PopUp
    Friend WithEvents popTVW As AlterS.PopUp
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PopPic2 As AlterS.PopUp
    Friend WithEvents pic2 As System.Windows.Forms.PictureBox
    Friend WithEvents pic1 As System.Windows.Forms.PictureBox
    Friend WithEvents PopPic1 As AlterS.PopUp
    Friend WithEvents popCalendar As AlterS.PopUp
    Friend WithEvents txtCalendar As DemoPopUpVB.TextBoxWithoutStandardPopup
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DataGrid1 As DemoPopUpVB.DataGridWithoutEdit
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents PopDataGrid As AlterS.PopUp

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.DataGrid1 = New DemoPopUpVB.DataGridWithoutEdit
        Me.txtCalendar = New DemoPopUpVB.TextBoxWithoutStandardPopup
        Me.popCalendar = New AlterS.PopUp
        Me.popTVW = New AlterS.PopUp
        Me.PopDataGrid = New AlterS.PopUp
        Me.PopPic2 = New AlterS.PopUp
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pic2 = New System.Windows.Forms.PictureBox
        Me.pic1 = New System.Windows.Forms.PictureBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.PopPic1 = New AlterS.PopUp
        Me.popListBox = New AlterS.PopUp
        Me.Label11 = New System.Windows.Forms.Label
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.DataSet1 = New System.Data.DataSet
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(16, 16)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(620, 469)
        Me.TabControl1.TabIndex = 4
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(612, 443)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "        What you have ><       "
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(118, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(404, 22)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Right-click the picture box to open the ordinary popup menu:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(200, 188)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(236, 72)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.DockPadding.Bottom = 16
        Me.TabPage2.DockPadding.Left = 16
        Me.TabPage2.DockPadding.Right = 16
        Me.TabPage2.DockPadding.Top = 48
        Me.TabPage2.Font = New System.Drawing.Font("Tahoma", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TabPage2.Size = New System.Drawing.Size(612, 443)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "<---                    What you can do with PopUp Control                    --->"
        Me.TabPage2.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DataGrid1)
        Me.GroupBox1.Controls.Add(Me.txtCalendar)
        Me.GroupBox1.Controls.Add(Me.popCalendar)
        Me.GroupBox1.Controls.Add(Me.popTVW)
        Me.GroupBox1.Controls.Add(Me.PopDataGrid)
        Me.GroupBox1.Controls.Add(Me.PopPic2)
        Me.GroupBox1.Controls.Add(Me.TreeView1)
        Me.GroupBox1.Controls.Add(Me.pic2)
        Me.GroupBox1.Controls.Add(Me.pic1)
        Me.GroupBox1.Controls.Add(Me.ListBox1)
        Me.GroupBox1.Controls.Add(Me.PopPic1)
        Me.GroupBox1.Controls.Add(Me.popListBox)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(16, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(580, 379)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowNavigation = False
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(304, 144)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(248, 168)
        Me.DataGrid1.TabIndex = 21
        '
        'txtCalendar
        '
        Me.txtCalendar.Location = New System.Drawing.Point(304, 339)
        Me.txtCalendar.Name = "txtCalendar"
        Me.txtCalendar.Size = New System.Drawing.Size(248, 20)
        Me.txtCalendar.TabIndex = 0
        Me.txtCalendar.Text = "Right click..."
        '
        'popCalendar
        '
        Me.popCalendar.BackColor = System.Drawing.SystemColors.Window
        Me.popCalendar.DockPadding.All = 2
        Me.popCalendar.Location = New System.Drawing.Point(552, 339)
        Me.popCalendar.Name = "popCalendar"
        Me.popCalendar.Size = New System.Drawing.Size(20, 20)
        Me.popCalendar.SmoothAppearance = True
        Me.popCalendar.TabIndex = 20
        Me.popCalendar.Visible = False
        '
        'popTVW
        '
        Me.popTVW.BackColor = System.Drawing.SystemColors.Window
        Me.popTVW.DockPadding.All = 2
        Me.popTVW.Location = New System.Drawing.Point(272, 264)
        Me.popTVW.Name = "popTVW"
        Me.popTVW.Size = New System.Drawing.Size(20, 20)
        Me.popTVW.SmoothAppearance = True
        Me.popTVW.TabIndex = 19
        Me.popTVW.Visible = False
        '
        'PopDataGrid
        '
        Me.PopDataGrid.BackColor = System.Drawing.SystemColors.Window
        Me.PopDataGrid.DockPadding.All = 2
        Me.PopDataGrid.Location = New System.Drawing.Point(552, 144)
        Me.PopDataGrid.Name = "PopDataGrid"
        Me.PopDataGrid.Size = New System.Drawing.Size(20, 20)
        Me.PopDataGrid.SmoothAppearance = True
        Me.PopDataGrid.TabIndex = 18
        Me.PopDataGrid.Visible = False
        '
        'PopPic2
        '
        Me.PopPic2.BackColor = System.Drawing.SystemColors.Window
        Me.PopPic2.DockPadding.All = 2
        Me.PopPic2.Location = New System.Drawing.Point(272, 144)
        Me.PopPic2.Name = "PopPic2"
        Me.PopPic2.Size = New System.Drawing.Size(20, 20)
        Me.PopPic2.SmoothAppearance = True
        Me.PopPic2.TabIndex = 17
        Me.PopPic2.Visible = False
        '
        'TreeView1
        '
        Me.TreeView1.HideSelection = False
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.Indent = 25
        Me.TreeView1.Location = New System.Drawing.Point(22, 264)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(250, 95)
        Me.TreeView1.TabIndex = 12
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'pic2
        '
        Me.pic2.BackColor = System.Drawing.SystemColors.Window
        Me.pic2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic2.Location = New System.Drawing.Point(22, 144)
        Me.pic2.Name = "pic2"
        Me.pic2.Size = New System.Drawing.Size(250, 95)
        Me.pic2.TabIndex = 10
        Me.pic2.TabStop = False
        '
        'pic1
        '
        Me.pic1.BackColor = System.Drawing.SystemColors.Window
        Me.pic1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic1.Location = New System.Drawing.Point(304, 24)
        Me.pic1.Name = "pic1"
        Me.pic1.Size = New System.Drawing.Size(248, 95)
        Me.pic1.TabIndex = 9
        Me.pic1.TabStop = False
        '
        'ListBox1
        '
        Me.ListBox1.Items.AddRange(New Object() {Global.Microsoft.VisualBasic.ChrW(9) & "Right-click", Global.Microsoft.VisualBasic.ChrW(9) & "      the controls", Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "to open", Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "       custom", Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "popup", Global.Microsoft.VisualBasic.ChrW(9) & "        forms"})
        Me.ListBox1.Location = New System.Drawing.Point(22, 24)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(250, 95)
        Me.ListBox1.TabIndex = 8
        '
        'PopPic1
        '
        Me.PopPic1.BackColor = System.Drawing.SystemColors.Window
        Me.PopPic1.DockPadding.All = 2
        Me.PopPic1.Location = New System.Drawing.Point(552, 24)
        Me.PopPic1.Name = "PopPic1"
        Me.PopPic1.Size = New System.Drawing.Size(20, 20)
        Me.PopPic1.SmoothAppearance = True
        Me.PopPic1.TabIndex = 5
        Me.PopPic1.Visible = False
        '
        'popListBox
        '
        Me.popListBox.BackColor = System.Drawing.SystemColors.Window
        Me.popListBox.DockPadding.All = 2
        Me.popListBox.Location = New System.Drawing.Point(272, 24)
        Me.popListBox.Name = "popListBox"
        Me.popListBox.Size = New System.Drawing.Size(20, 20)
        Me.popListBox.SmoothAppearance = True
        Me.popListBox.TabIndex = 7
        Me.popListBox.Visible = False
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label11.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(16, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(580, 23)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "With PopUp you can create any popup menus and tool windows in almost no time"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem3, Me.MenuItem4})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "..."
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Text = "..."
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(652, 501)
        Me.Controls.Add(Me.TabControl1)
        Me.DockPadding.All = 16
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ZaldaVik PopUp demo"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
