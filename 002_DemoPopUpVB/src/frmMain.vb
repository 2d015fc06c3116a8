' A demo main form that attaches AlterS.PopUp objects to a list box, a tree view, two picture
' boxes, a data grid and a text box, each showing its own hidden form on a right click. Load pairs
' each popup with its form and parent control, fills the tree and grid with sample data, then
' subscribes Notify handlers that copy results back into this form. Tree nodes are tracked in a
' keyed collection, and the first letter of each key (O, G or U) marks the node's level. AddNode
' both builds the initial tree and rejects duplicate users through that collection's unique keys.
Imports AlterS
Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    <System.STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New frmMain)
    End Sub


#Region "Variables"

    ''' <summary>
    ''' Maps each node key to its TreeNode so AddNode can find a parent by key; keys must be unique
    ''' because Collection.Add raises error 457 on a duplicate key.
    ''' </summary>
    Private colNodes As New Collection
    Public aux As AlterS.PopUp

#End Region

    Protected Overloads Overrides Sub WndProc(ByRef m As Message)
        ' Pass the window messages to the aux pop up object, if one is set.
        If Not aux Is Nothing Then
            ' When aux is assigned, it sees every window message before the base form processes
            ' it.
            aux.PMSG(m)
        End If

        MyBase.WndProc(m)
    End Sub

#Region "Load"

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim aForm As Form

        ' load popup objects
        aForm = New frmTVW
        ' Each popup gets the same setup: the form to show, the control it belongs to, and the
        ' form hidden until ShowForm is called.
        popListBox.SetFormToPopUp(aForm)
        popListBox.SetParentObject(ListBox1)
        aForm.Hide()

        aForm = New frmTB
        popTVW.SetFormToPopUp(aForm)
        popTVW.SetParentObject(TreeView1)
        aForm.Hide()

        Dim aPic As New frmPic
        PopPic1.SetFormToPopUp(aPic)
        PopPic1.SetParentObject(pic1)
        aPic.Hide()
        ' The two frmPic instances differ only in the value passed to InitParams, 0 or 1.
        aPic.InitParams(0)

        aPic = New frmPic
        PopPic2.SetFormToPopUp(aPic)
        PopPic2.SetParentObject(pic2)
        aPic.Hide()
        aPic.InitParams(1)

        aForm = New frmDataGrid
        PopDataGrid.SetFormToPopUp(aForm)
        PopDataGrid.SetParentObject(DataGrid1)
        PopDataGrid.SmoothAppearance = False
        aForm.Hide()

        aForm = New frmCalendar
        popCalendar.SetFormToPopUp(aForm)
        popCalendar.SetParentObject(txtCalendar)
        aForm.Hide()

        ' load demo data
        FillTVW()
        ' The tree and grid are filled before the Notify handlers are attached, so building the
        ' demo data cannot trigger them.
        LoadGridData()

        ' set notify procedures
        AddHandler popTVW.Notify, AddressOf PopUpTVW_Notify
        AddHandler popCalendar.Notify, AddressOf PopUpCalendar_Notify
        AddHandler PopPic1.Notify, AddressOf PopUpPics_Notify
        AddHandler PopPic2.Notify, AddressOf PopUpPics_Notify
        ' PopPic1, PopPic2 and PopDataGrid share one handler, which tells them apart by
        ' sender.Name.
        AddHandler PopDataGrid.Notify, AddressOf PopUpPics_Notify

        ' select list item
        ListBox1.SelectedIndex = 4

    End Sub

#End Region

#Region "Mouse up"

    Private Sub ListBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseUp

        If e.Button = MouseButtons.Right Then
            ' e.X and e.Y are in the list box's client coordinates; the same pattern is used for
            ' the other right-click handlers below.
            popListBox.ShowForm(e.X, e.Y)
        End If

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Shows the ordinary context menu when the user right clicks PictureBox1.

        If e.Button = MouseButtons.Right Then
            ContextMenu1.Show(PictureBox1, New Point(e.X, e.Y))
        End If

    End Sub

    ' MouseUp
    Private Sub TreeView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp

        ' The node under the cursor is selected on any button, so a right click works on the
        ' clicked node rather than the previous selection; a click on empty space keeps the old
        ' selection.
        Dim nd As System.Windows.Forms.TreeNode = TreeView1.GetNodeAt(e.X, e.Y)

        If Not nd Is Nothing Then
            TreeView1.SelectedNode = nd
        End If
        If e.Button = MouseButtons.Right Then
            ' Keys starting with "O" belong to top-level nodes, which are refused here, so
            ' PopUpTVW_Notify only ever sees a "G" or "U" node selected.
            If TreeView1.SelectedNode.Tag.ToString.Substring(0, 1) = "O" Then
                MsgBox("Users can be added to group only.", MsgBoxStyle.Information, "Example")
                Exit Sub
            End If
            popTVW.ShowForm(e.X, e.Y)
        End If

    End Sub

#End Region

#Region "TreeNode creating"

    Private Sub FillTVW()
        ' Parents must be added before their children, because AddNode finds the parent by key in
        ' colNodes; the last argument sets the image index, 0, 1 or 2, for each tree level.
        Dim nd As TreeNode = AddNode(TreeView1, "", "OU1", "OU=WestDepartment", 0)
        AddNode(TreeView1, "", "OU2", "OU=EastDepartment", 0)

        Dim selnd As TreeNode = AddNode(TreeView1, "OU1", "GA1", "Technical writers", 1)
        AddNode(TreeView1, "OU1", "GA2", "Engeneers", 1)
        AddNode(TreeView1, "OU2", "GB1", "Technical support", 1)
        AddNode(TreeView1, "OU2", "GB2", "Technical writers", 1)
        AddNode(TreeView1, "OU2", "GB3", "Engeneers", 1)

        AddNode(TreeView1, "GA1", "UUser1GA1", "User1", 2)
        AddNode(TreeView1, "GA2", "UUser2GA2", "User2", 2)
        AddNode(TreeView1, "GA2", "UUser3GA2", "User3", 2)
        AddNode(TreeView1, "GB1", "UUser4GB1", "User4", 2)
        AddNode(TreeView1, "GB2", "UUser5GB2", "User5", 2)
        AddNode(TreeView1, "GB2", "UUser6GB2", "User6", 2)
        AddNode(TreeView1, "GB3", "UUser7GB3", "User7", 2)

        nd.Expand()
        nd.EnsureVisible()
        ' AddNode changes SelectedNode as it adds children, so the initial selection (GA1) is set
        ' only after all nodes exist.
        TreeView1.SelectedNode = selnd

    End Sub

    Private Function AddNode(ByVal tv As System.Windows.Forms.TreeView, ByVal ParentNodeKey As String, _
                             ByVal Key As String, ByVal text As String, ByVal ImageInd As Integer) As TreeNode

        Dim newnode As TreeNode
        Dim seltnode As TreeNode
        ' add new node to root
        On Error GoTo err_hnd
        If ParentNodeKey = "" Then

            ' An empty parent key adds a root node; otherwise the node goes under the parent found
            ' by key.
            newnode = tv.Nodes.Add(text)

            newnode.ImageIndex = ImageInd
            newnode.SelectedImageIndex = ImageInd

            newnode.Tag = Key

            colNodes.Add(newnode, Key)

        Else

            ' get collection item
            seltnode = CType(colNodes(ParentNodeKey), TreeNode)

            If Not seltnode Is Nothing Then
                ' select parent then add new node
                tv.SelectedNode = seltnode
                ' Selecting the parent before adding leaves the new node's parent as the tree's
                ' selected node afterwards.
                newnode = tv.SelectedNode.Nodes.Add(text)

                newnode.ImageIndex = ImageInd
                newnode.SelectedImageIndex = ImageInd

                newnode.Tag = Key

                colNodes.Add(newnode, Key)

            End If

        End If

        ' On success the function returns here, so the code below runs only after an error.
        Return newnode

err_hnd:
        If Err.Number = 457 Then
            ' Error 457 means the key already exists in colNodes; the tree node that was just
            ' added is removed so the tree and the collection stay in step, then the error is
            ' raised again for the caller.
            newnode.Remove()
        End If
        Err.Raise(Err.Number)
        Return newnode

    End Function

#End Region

    Private Sub PopUpPics_Notify(ByRef sender As AlterS.PopUp)
        ' TryCast yields Nothing for PopDataGrid, whose form is a frmDataGrid, but that branch
        ' never uses aform.
        Dim aform As frmPic = TryCast(sender.RefToPopUpForm, frmPic)
        Dim gr As Graphics
        Dim rect As Rectangle

        Select Case sender.Name
            Case "PopPic1"
                pic1.Image = aform.pic.Image
                ' "Try your code here" 
            Case "PopPic2"
                Select Case aform.DataExchangeMode
                    Case 1 ' Get picture through Image object
                        pic2.Image = aform.pic.Image
                    Case 2  ' Get picture through OnPaint Event. Copy 
                        ' picture "on the fly", for this demo, graphics level
                        ' sample only
                        pic2.Image = Nothing
                        ' Clearing the Image and letting pending messages run makes the picture
                        ' box repaint empty before drawing on its surface directly; that drawing
                        ' is not kept and is lost on the next repaint.
                        Application.DoEvents()
                        gr = pic2.CreateGraphics()
                        ' The target size is the source size times NewScale, e.g. a 100x80 picture
                        ' with NewScale 2 is drawn into a 200x160 rectangle.
                        rect = New Rectangle(0, 0, aform.pic.Width * aform.NewScale, aform.pic.Height * aform.NewScale)
                        gr.DrawImage(aform.pic.Image, rect)
                        gr.Dispose()
                End Select
            Case "PopDataGrid"
                ' "Try your code here" 
        End Select

        ' "Try your code here" 

    End Sub


    Private Sub PopUpCalendar_Notify(ByRef sender As AlterS.PopUp)
        Dim aform As frmCalendar = DirectCast(sender.RefToPopUpForm, frmCalendar)

        txtCalendar.Text = aform.MonthCalendar1.SelectionStart.ToLongDateString()
        txtCalendar.Focus()
        txtCalendar.SelectAll()

        ' "Try your code here" 

    End Sub

    Private Sub PopUpTVW_Notify(ByRef sender As AlterS.PopUp)
        On Error Resume Next
        ' With Resume Next in effect, an error raised inside AddNode does not stop this handler
        ' but is left in Err for the check below.
        Dim aform As frmTB = DirectCast(popTVW.RefToPopUpForm, frmTB), nd As TreeNode

        Select Case TreeView1.SelectedNode.Tag.ToString.Substring(0, 1)
            Case "U"
                ' A user node resolves to its parent group and a group node to itself, so the new
                ' user always goes under a group.
                nd = TreeView1.SelectedNode.Parent
            Case "G"
                nd = TreeView1.SelectedNode
        End Select

        Err.Clear()
        ' The new key is "U" plus the user name plus the group key, the same pattern FillTVW uses:
        ' adding User1 to GA1 again gives "UUser1GA1", which collides and raises 457.
        AddNode(TreeView1, nd.Tag, "U" & aform.SpecifiedUser & nd.Tag, aform.SpecifiedUser, 2)

        If Err.Number Then
            MsgBox("Group '" & nd.Text & "' already contains the user '" & aform.SpecifiedUser & "'.", _
                    MsgBoxStyle.Information, "Example")
            ' Activate returns focus to this form after the message box.
            Activate()
            Exit Sub
        End If
        nd.Expand()

        ' "Try your code here" 

    End Sub

    Private Sub pic1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic1.MouseUp

        If e.Button = MouseButtons.Right Then
            PopPic1.ShowForm(e.X, e.Y)
        End If

    End Sub

    Private Sub pic2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic2.MouseUp

        If e.Button = MouseButtons.Right Then
            PopPic2.ShowForm(e.X, e.Y)
        End If

    End Sub

    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp

        If e.Button = MouseButtons.Right Then
            Dim hti As DataGrid.HitTestInfo = DataGrid1.HitTest(e.X, e.Y)

            ' Only a click on a cell or a row header opens the popup; a cell click first moves the
            ' current row to the clicked row.
            If ((hti.Type = DataGrid.HitTestType.Cell) Or (hti.Type = DataGrid.HitTestType.RowHeader)) Then
                If hti.Type = DataGrid.HitTestType.Cell Then
                    DataGrid1.CurrentRowIndex = hti.Row
                End If
                DataGrid1.Focus()

                Dim aForm As frmDataGrid = DirectCast(PopDataGrid.RefToPopUpForm, frmDataGrid)
                ' The label is filled before ShowForm so the popup shows the current row, e.g. row
                ' 0 gives "Author name 1, Book title 99".
                aForm.lblBook.Text = DataGrid1.Item(DataGrid1.CurrentRowIndex, 0) & ", " & _
                             DataGrid1.Item(DataGrid1.CurrentRowIndex, 1)

                PopDataGrid.ShowForm(e.X, e.Y)
            End If
        End If

    End Sub

    Private Sub txtCalendar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtCalendar.MouseUp

        If e.Button = MouseButtons.Right Then
            popCalendar.ShowForm(e.X, e.Y)
        End If

    End Sub

    Private Sub popListBox_BeforePopUp(ByRef sender As AlterS.PopUp) Handles popListBox.BeforePopUp

        ' Runs before each showing of the list box popup, enabling its form every time.
        sender.RefToPopUpForm.Enabled = True

        ' "Try your code here" 
    End Sub

    ' Centers the form on the screen when it is first activated
    Dim b_LoadAllReady As Boolean
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Activated fires whenever the form regains focus, such as after a message box, so the
        ' flag limits centering and list selection to the first activation.
        If b_LoadAllReady Then
            Exit Sub
        End If
        Dim screenLocation As Rectangle = Screen.PrimaryScreen.WorkingArea

        ' Center the form in the working area:
        Me.Left = screenLocation.Size.Width / 2 - Me.Width / 2
        ' E.g. a 1920-wide working area and a 600-wide form give Left = 960 - 300 = 660.
        Me.Top = screenLocation.Size.Height / 2 - Me.Height / 2

        b_LoadAllReady = True

        ListBox1.Focus()
        ListBox1.SelectedIndex = 4
    End Sub

    ' DataGrid TableStyle
    Sub LoadGridData()

        ' Create a DataTable.
        Dim books As New DataTable("Books")

        ' Add Author and Book columns.
        Dim AuthorsColumn As New DataColumn("Author")
        Dim BooksColumn As New DataColumn("Book")
        books.Columns.Add(AuthorsColumn)
        books.Columns.Add(BooksColumn)

        ' Add the books table to the DataSet.
        DataSet1.Tables.Add(books)

        ' Add data to the table.
        Dim Row(1) As String
        ' Builds eight rows; row n gets "Author name n" and "Book title (100 - n)", so the last
        ' row is "Author name 8, Book title 92".
        For CurRow As Integer = 1 To 8
            Row(0) = "Author name " & CurRow
            Row(1) = "Book title " & (100 - CurRow)
            ' Row is added as a two-item array of values, one for each column, in column order.
            DataSet1.Tables(0).Rows.Add(Row)
        Next

        ' Create the TableStyle for the DataGrid control.
        Dim AuthorsTable As New DataGridTableStyle()

        Dim Column1 As New DataGridWithoutEdit.DataGrid_NO_TextBoxColumn()
        With Column1
            .HeaderText = "Author"
            .MappingName = "Author"
            .Width = 90
        End With

        Dim Column2 As New DataGridWithoutEdit.DataGrid_NO_TextBoxColumn()
        With Column2
            .HeaderText = "Book"
            .MappingName = "Book"
            .Width = 100
        End With

        AuthorsTable.AlternatingBackColor = Color.AliceBlue
        AuthorsTable.HeaderBackColor = Color.LightSlateGray
        AuthorsTable.HeaderForeColor = Color.White
        DataGrid1.BackgroundColor = Color.WhiteSmoke
        AuthorsTable.RowHeaderWidth = 25
        ' The style's MappingName must equal the table name "Books" for the grid to apply it, and
        ' each column's MappingName must equal a column name.
        AuthorsTable.MappingName = "Books"
        AuthorsTable.GridColumnStyles.AddRange(New DataGridColumnStyle() {Column1, Column2})
        DataGrid1.CaptionVisible = False
        DataGrid1.ReadOnly = True
        DataGrid1.DataSource = DataSet1.Tables(0)
        DataGrid1.TableStyles.Add(AuthorsTable)
    End Sub

End Class
