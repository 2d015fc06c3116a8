Imports System.Diagnostics
Imports System.Reflection
Imports System.Threading
Imports NUnit.Framework

' Drives the real frmMain under Xvfb: right-clicks and clicks go through the controls' own
' OnMouseDown/OnMouseUp/OnClick, so the handlers that frmMain and the pop-up forms join run.
<TestFixture, Apartment(ApartmentState.STA)>
Public Class MainFormTests
    ''' <summary>
    ''' Lets reflection reach protected members such as OnMouseDown, OnClick and WndProc, and a
    ''' non-public field of the message box form. A name lookup without these flags finds public
    ''' members only.
    ''' </summary>
    Const AnyMember As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
    ''' <summary>
    ''' A new frmMain is made for each test in Open and disposed in Close, so nodes added to the
    ''' tree or a pop-up left open never carry over into the next test.
    ''' </summary>
    Private main As frmMain

    <SetUp>
    Public Sub Open()
        ' Each test starts on the second tab, at index 1. The test for the first tab switches back
        ' itself.
        main = New frmMain()
        main.Show()
        main.TabControl1.SelectedIndex = 1
        Pump()
    End Sub

    <TearDown>
    Public Sub Close()
        ' The Pump after Dispose drains messages posted while closing, so they are handled before
        ' the next test builds its own form.
        main.Close()
        main.Dispose()
        Pump()
    End Sub

    ''' <summary>
    ''' Each pass handles the queued messages and then sleeps 20 ms, giving timers and posted
    ''' messages time to arrive. The default of 5 passes waits at least 100 ms; XClick's 20 passes
    ''' wait at least 400 ms.
    ''' </summary>
    Private Shared Sub Pump(Optional ByVal times As Integer = 5)
        For i As Integer = 1 To times
            Application.DoEvents()
            Thread.Sleep(20)
        Next
    End Sub

    ''' <summary>
    ''' GetMethod returns Nothing for an unknown name, so a misspelled method fails here with a null
    ''' reference. The Pump afterwards runs whatever the handler posted before the test asserts.
    ''' </summary>
    Private Shared Sub Raise(ByVal o As Object, ByVal method As String, ByVal ParamArray args() As Object)
        o.GetType().GetMethod(method, AnyMember).Invoke(o, args)
        Pump()
    End Sub

    ''' <summary>
    ''' Down and up share one MouseEventArgs, so both land on the same point. p is in c's client
    ''' coordinates, which is what ShowForm expects from a MouseUp.
    ''' </summary>
    Private Shared Sub Press(ByVal c As Control, ByVal button As MouseButtons, ByVal p As Point)
        Dim e As New MouseEventArgs(button, 1, p.X, p.Y, 0)
        Raise(c, "OnMouseDown", e)
        Raise(c, "OnMouseUp", e)
    End Sub

    ''' <summary>
    ''' Integer division rounds down. For example, Rectangle(10, 20, 41, 17) gives (30, 28).
    ''' </summary>
    Private Shared Function Middle(ByVal r As Rectangle) As Point
        Return New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
    End Function

    ' A real pointer event from the X server, for what only the message loop sees.
    Private Shared Sub XClick(ByVal screenPoint As Point, Optional ByVal button As String = "1")
        ' Unlike Press, this goes through the X server and the real message loop, so
        ' PopUp.PreFilterMessage sees the button-down. In xdotool's numbering, button "1" is left
        ' and "3" is right.
        Process.Start("xdotool", "mousemove " & screenPoint.X & " " & screenPoint.Y & " click " & button).WaitForExit()
        Pump(20)
    End Sub

    ' Runs act while a timer closes any message box that it opens; returns the box's text.
    Private Shared Function AnswerMessageBox(ByVal act As Action) As String
        ' Stays Nothing when no message box appears during act, so the caller's text comparison
        ' fails instead of hanging.
        Dim text As String = Nothing
        ' A Windows Forms timer ticks on this thread. It fires only while messages are being
        ' processed, here inside the message box's own modal loop or the Pump below.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub(s, e)
                                   ' ToList copies OpenForms first, because closing a form changes
                                   ' that collection while it is being walked.
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If f.GetType().Name = "MessageBoxForm" Then
                                           text = CStr(f.GetType().GetField("msgbox_text", AnyMember).GetValue(f))
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        act()
        ' The timer is stopped after this Pump, so a box that opens later is not answered.
        Pump()
        timer.Stop()
        Return text
    End Function

    <Test>
    Public Sub Start_OpensCentredWithBothTabsAndSelectsPopupLine()
        ' No window manager runs under Xvfb, so the activation a desktop gives is raised here.
        Raise(main, "OnActivated", EventArgs.Empty)
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        ' Checks horizontal centring only, with integer halves. For example, a 1024-wide area and
        ' a 600-wide form give 512 - 300 = 212.
        Assert.AreEqual(area.Width \ 2 - main.Width \ 2, main.Left)
        StringAssert.Contains("What you have", main.TabControl1.TabPages(0).Text)
        StringAssert.Contains("What you can do with PopUp Control", main.TabControl1.TabPages(1).Text)
        Assert.AreEqual("popup", main.ListBox1.SelectedItem.ToString().Trim())
    End Sub

    <Test>
    Public Sub OrdinaryMenu_RightClickShowsThreeItems()
        ' The ordinary context menu is tested from the first tab, so this undoes the default set
        ' in Open.
        main.TabControl1.SelectedIndex = 0
        Pump()
        Dim shown As Integer = 0
        ' closed is set only after XClick returns, which means the menu has closed. It lets the
        ' Escape thread stop early.
        Dim closed As Boolean = False
        ' The menu's own loop runs until Escape, sent from another thread while it stays open.
        AddHandler main.ContextMenu1.Popup,
            Sub(s, e)
                shown += 1
                ' Sends Escape every 300 ms, up to 20 times (about 6 s). A key pressed before the
                ' menu takes the keyboard is lost, so a single press could leave the test stuck.
                Dim escape As New Thread(Sub()
                                             For i As Integer = 1 To 20
                                                 If closed Then Exit For
                                                 Thread.Sleep(300)
                                                 Process.Start("xdotool", "key Escape").WaitForExit()
                                             Next
                                         End Sub)
                escape.Start()
            End Sub
        ' The Pump inside XClick enters the menu's modal loop, so this line returns only after an
        ' Escape closes the menu.
        XClick(main.PictureBox1.PointToScreen(New Point(20, 20)), "3")
        closed = True
        Assert.AreEqual(1, shown)
        CollectionAssert.AreEqual({"...", "...", "..."}, main.ContextMenu1.MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))
    End Sub

    <Test>
    Public Sub CommandTree_OpensAtMouseAndClosesOnCommand()
        Dim notified As Integer = 0
        AddHandler main.popListBox.Notify, Sub(ByRef s As AlterS.PopUp) notified += 1
        Press(main.ListBox1, MouseButtons.Right, New Point(30, 20))
        ' RefToPopUpForm returns the form given to SetFormToPopUp, so it is cast to the form type
        ' the test expects.
        Dim tree As frmTVW = DirectCast(main.popListBox.RefToPopUpForm, frmTVW)
        Assert.IsTrue(tree.Visible)
        ' An exact match holds only while the point fits the working area. Otherwise ShowForm
        ' clamps it: a 300-wide form at screen x 900 on a 1024-wide area moves to x 724.
        Assert.AreEqual(main.ListBox1.PointToScreen(New Point(30, 20)), tree.Location)

        Dim commands As TreeNode = tree.tvw.Nodes(0)
        commands.Expand()
        ' The first click is on the Commands group node and the second on its third child. Only
        ' the child counts as a command.
        Press(tree.tvw, MouseButtons.Left, Middle(commands.Bounds))
        Press(tree.tvw, MouseButtons.Left, Middle(commands.Nodes(2).Bounds))
        ' One Notify and a hidden form show that the command, not the group click, sent the
        ' notice.
        Assert.AreEqual(1, notified)
        Assert.IsFalse(tree.Visible)

        ' Reopening after a command checks that the hidden form can be shown and used again.
        Press(main.ListBox1, MouseButtons.Right, New Point(30, 20))
        Assert.IsTrue(tree.Visible AndAlso tree.Enabled)
    End Sub

    <Test>
    Public Sub CommandTree_ExpandingAndGroupClicksKeepItOpen()
        Press(main.ListBox1, MouseButtons.Right, New Point(30, 20))
        Dim tree As frmTVW = DirectCast(main.popListBox.RefToPopUpForm, frmTVW)
        Dim commands As TreeNode = tree.tvw.Nodes(0)
        commands.Expand()
        Press(tree.tvw, MouseButtons.Left, Middle(commands.Bounds))
        Assert.IsTrue(tree.Visible)
        ' Child 5 of Commands is itself a group, so clicking it and then its own first child must
        ' not count as a command.
        Dim another As TreeNode = commands.Nodes(5)
        Press(tree.tvw, MouseButtons.Left, Middle(another.Bounds))
        Assert.IsTrue(tree.Visible)
        another.Expand()
        Press(tree.tvw, MouseButtons.Left, Middle(another.Nodes(0).Bounds))
        Assert.IsTrue(tree.Visible)
    End Sub

    <Test>
    Public Sub InsertPicture_SpinnerPicksPictureAndClickInsertsIt()
        Press(main.pic1, MouseButtons.Right, New Point(10, 10))
        Dim pop As frmPic = DirectCast(main.PopPic1.RefToPopUpForm, frmPic)
        Assert.IsTrue(pop.Visible)
        ' The pop-up on pic1 offers only the Insert tab; pic2's offers two.
        Assert.AreEqual({"Insert"}, pop.TabControl1.TabPages.Cast(Of TabPage)().Select(Function(t) t.Text).ToArray())
        pop.NumericUpDown1.Value = 5
        ' The test expects choosing picture 5 to show an image whose pixel at (5, 5) is Orchid.
        Assert.AreEqual(Color.Orchid.ToArgb(), DirectCast(pop.pic.Image, Bitmap).GetPixel(5, 5).ToArgb())
        Raise(pop.pic, "OnClick", EventArgs.Empty)
        ' AreSame compares references, so the inserted image is the very Bitmap shown in the
        ' pop-up.
        Assert.AreSame(pop.pic.Image, main.pic1.Image)
        Assert.IsFalse(pop.Visible)
    End Sub

    <Test>
    Public Sub InsertOrResize_ClickInsertsAndScaleDrawsAtOnce()
        ' The corner is 10 px inside pic2's lower right, a point where ShowForm's clamping may
        ' apply.
        Dim corner As New Point(main.pic2.Width - 10, main.pic2.Height - 10)
        Press(main.pic2, MouseButtons.Right, corner)
        Dim pop As frmPic = DirectCast(main.PopPic2.RefToPopUpForm, frmPic)
        Assert.AreEqual(2, pop.TabControl1.TabPages.Count)
        Raise(pop.pic, "OnClick", EventArgs.Empty)
        Assert.AreSame(pop.pic.Image, main.pic2.Image)
        Assert.IsFalse(pop.Visible)

        Press(main.pic2, MouseButtons.Right, corner)
        ' Picking scaling keeps the pop-up open and leaves pic2.Image empty. The scaled picture is
        ' drawn straight onto the control, so only a screen capture can see it.
        pop.RadioButton1.Checked = True
        Assert.IsTrue(pop.Visible)
        Assert.IsNull(main.pic2.Image)
        Dim client As Rectangle = main.pic2.RectangleToScreen(main.pic2.ClientRectangle)
        Using shot As New Bitmap(client.Width, client.Height)
            Using g As Graphics = Graphics.FromImage(shot)
                g.CopyFromScreen(client.Location, Point.Empty, client.Size)
            End Using
            ' Picture 0 is 193x54: at x 0.7 it covers 135x38 and leaves the rest blank.
            Assert.AreEqual(Color.Tomato.ToArgb(), shot.GetPixel(130, 30).ToArgb())
            ' At (150, 45) both coordinates exceed the 135x38 drawn area, so this pixel must not
            ' be Tomato.
            Assert.AreNotEqual(Color.Tomato.ToArgb(), shot.GetPixel(150, 45).ToArgb())
        End Using
    End Sub

    <Test>
    Public Sub BookGrid_EightReadOnlyRowsAndRightClickShowsTheRow()
        Dim grid As DataGridWithoutEdit = main.DataGrid1
        Assert.AreEqual(8, main.DataSet1.Tables(0).Rows.Count)
        ' Row 7 is the eighth row. The sample data pairs author n with book title 100 - n.
        Assert.AreEqual("Author name 8", grid(7, 0))
        Assert.AreEqual("Book title 92", grid(7, 1))
        Dim column As DataGridTextBoxColumn = DirectCast(grid.TableStyles(0).GridColumnStyles(0), DataGridTextBoxColumn)
        grid.CurrentCell = New DataGridCell(2, 0)
        Pump()
        ' Making column 0 current must not show its editing TextBox, which is how the read-only
        ' grid is checked.
        Assert.IsFalse(column.TextBox.Visible)
        Dim downs As Integer = 0
        AddHandler grid.MouseDown, Sub(s, e) downs += 1
        Press(grid, MouseButtons.Left, Middle(grid.GetCellBounds(2, 1)))
        ' A left press must still reach the grid's MouseDown handlers exactly once.
        Assert.AreEqual(1, downs)

        ' Row 3, the fourth row, should label the pop-up with author 4 and title 96.
        Press(grid, MouseButtons.Right, Middle(grid.GetCellBounds(3, 1)))
        Dim pop As frmDataGrid = DirectCast(main.PopDataGrid.RefToPopUpForm, frmDataGrid)
        Assert.IsTrue(pop.Visible)
        Assert.AreEqual("Author name 4, Book title 96", pop.lblBook.Text)
        ' Raising Notify must not throw even when nothing in the grid pop-up's chain handles it.
        Assert.DoesNotThrow(Sub() main.PopDataGrid.RaiseEventNotify())
    End Sub

    <Test>
    Public Sub BookGrid_RowHeaderOpensAndColumnHeaderOrEmptySpaceDoNot()
        Dim grid As DataGridWithoutEdit = main.DataGrid1
        Dim pop As frmDataGrid = DirectCast(main.PopDataGrid.RefToPopUpForm, frmDataGrid)
        Dim cell As Rectangle = grid.GetCellBounds(5, 0)
        ' A point 5 px left of column 0 lies in the row header of row 5, which also opens the
        ' pop-up.
        Press(grid, MouseButtons.Right, New Point(cell.Left - 5, cell.Top + 5))
        Assert.IsTrue(pop.Visible)
        Assert.AreEqual("Author name 6, Book title 94", pop.lblBook.Text)
        ' Hides the pop-up directly, so the final IsFalse shows that neither of the next two
        ' clicks opened it.
        main.PopDataGrid.HidePopUpForm()

        ' A point 5 px above the first row is in the column header. The next press is on empty
        ' grid space.
        Press(grid, MouseButtons.Right, New Point(cell.Left + 5, grid.GetCellBounds(0, 0).Top - 5))
        Press(grid, MouseButtons.Right, New Point(grid.Width - 10, grid.Height - 10))
        Assert.IsFalse(pop.Visible)
    End Sub

    ''' <summary>
    ''' OnClick carries no position, so a mouse move over the item's centre is raised first. The
    ''' test relies on that move to mark which item the click picks.
    ''' </summary>
    Private Shared Sub PickUser(ByVal users As frmTB, ByVal index As Integer)
        Dim p As Point = Middle(users.ListView1.Items(index).Bounds)
        Raise(users.ListView1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, 0))
        Raise(users.ListView1, "OnClick", EventArgs.Empty)
    End Sub

    <Test>
    Public Sub AddUser_ClickAddsUserUnderTheUsersGroup()
        Dim nodes As TreeNodeCollection = main.TreeView1.Nodes
        Dim groups = nodes.Cast(Of TreeNode)().SelectMany(Function(d) d.Nodes.Cast(Of TreeNode)())
        Assert.AreEqual(2, nodes.Count)
        Assert.AreEqual(5, groups.Count())
        ' The sample tree holds 2 departments, 5 groups and 7 users.
        Assert.AreEqual(7, groups.Sum(Function(g) g.Nodes.Count))

        Dim group As TreeNode = nodes(0).Nodes(0)
        ' The group is collapsed first, so IsExpanded below shows that adding a user expands it.
        group.Collapse()
        Press(main.TreeView1, MouseButtons.Right, Middle(nodes(0).Nodes(1).Bounds))
        ' The right-click was on another group, but the selection moves to a user of group 0. The
        ' test expects the new user to go to the selected user's group.
        main.TreeView1.SelectedNode = group.Nodes(0)
        Dim users As frmTB = DirectCast(main.popTVW.RefToPopUpForm, frmTB)
        Assert.IsTrue(users.Visible)
        Assert.AreEqual(25, users.ListView1.Items.Count)
        ' Index 4 gives "US_user5": item names count from 1 and start with the default prefix.
        PickUser(users, 4)
        Assert.AreEqual("US_user5", group.LastNode.Text)
        Assert.IsTrue(group.IsExpanded)
        Assert.IsFalse(users.Visible)
    End Sub

    <Test>
    Public Sub AddUser_DuplicateAndDepartmentAreRefused()
        Dim department As TreeNode = main.TreeView1.Nodes(0)
        Dim group As TreeNode = department.Nodes(0)
        Dim users As frmTB = DirectCast(main.popTVW.RefToPopUpForm, frmTB)
        Press(main.TreeView1, MouseButtons.Right, Middle(group.Bounds))
        PickUser(users, 0)
        Press(main.TreeView1, MouseButtons.Right, Middle(group.Bounds))
        ' The second pick of the same user must show a refusal and add no second node.
        Dim text As String = AnswerMessageBox(Sub() PickUser(users, 0))
        Assert.AreEqual("Group 'Technical writers' already contains the user 'US_user1'.", text)
        Assert.AreEqual(1, group.Nodes.Cast(Of TreeNode)().Count(Function(n) n.Text = "US_user1"))

        ' A right-click on a department shows its refusal at once, and the user list never opens.
        text = AnswerMessageBox(Sub() Press(main.TreeView1, MouseButtons.Right, Middle(department.Bounds)))
        Assert.AreEqual("Users can be added to group only.", text)
        Assert.IsFalse(users.Visible)
    End Sub

    <Test>
    Public Sub AddUser_ToolbarSwitchesThePrefix()
        Press(main.TreeView1, MouseButtons.Right, Middle(main.TreeView1.Nodes(0).Nodes(0).Bounds))
        Dim users As frmTB = DirectCast(main.popTVW.RefToPopUpForm, frmTB)
        Dim prefixes() As String = {"US_", "UK_", "CAN_", "GR_", "RUS_"}
        ' Runs from 4 down to 0, so the first press already changes the default prefix. Each press
        ' must leave exactly that one button pushed.
        For i As Integer = 4 To 0 Step -1
            Raise(users.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(users.ToolBar1.Buttons(i)))
            Assert.AreEqual(prefixes(i) & "user1", users.ListView1.Items(0).Text)
            Assert.AreEqual({i}, Enumerable.Range(0, 5).Where(Function(b) users.ToolBar1.Buttons(b).Pushed).ToArray())
        Next
    End Sub

    <Test>
    Public Sub PickDate_WritesLongDateAndSelectsIt()
        Press(main.txtCalendar, MouseButtons.Right, New Point(5, 5))
        Dim pop As frmCalendar = DirectCast(main.popCalendar.RefToPopUpForm, frmCalendar)
        Assert.IsTrue(pop.Visible)
        Dim day As New DateTime(2026, 12, 24)
        pop.MonthCalendar1.SetDate(day)
        ' DateSelected is raised directly, with the chosen day as both start and end of the range.
        Raise(pop.MonthCalendar1, "OnDateSelected", New DateRangeEventArgs(day, day))
        Assert.AreEqual(day.ToLongDateString(), main.txtCalendar.Text)
        ' The whole written date is selected, so typing replaces it.
        Assert.AreEqual(main.txtCalendar.Text, main.txtCalendar.SelectedText)
        Assert.IsFalse(pop.Visible)
    End Sub

    <Test>
    Public Sub ClickAway_ClosesOnlyFromOutsideAndReopens()
        Dim cell As Point = Middle(main.DataGrid1.GetCellBounds(1, 0))
        Press(main.DataGrid1, MouseButtons.Right, cell)
        Dim pop As Form = main.PopDataGrid.RefToPopUpForm
        ' A real click inside the pop-up is on its own form, so PreFilterMessage keeps it open.
        XClick(pop.PointToScreen(New Point(20, 5)))
        Assert.IsTrue(pop.Visible)
        ' A click on the host's ListBox belongs to another form, so the filter hides the pop-up.
        ' The reopen below shows the filter still works.
        XClick(main.ListBox1.PointToScreen(New Point(20, 20)))
        Assert.IsFalse(pop.Visible)
        Press(main.DataGrid1, MouseButtons.Right, cell)
        Assert.IsTrue(pop.Visible)
    End Sub

    <Test>
    Public Sub HostHook_OnlyTheHostMovingHidesThePopUp()
        ' The test expects that, with aux set to popCalendar, messages reaching the host's WndProc
        ' are handed to that PopUp's PMSG.
        main.aux = main.popCalendar
        Press(main.txtCalendar, MouseButtons.Right, New Point(5, 5))
        Dim pop As Form = main.popCalendar.RefToPopUpForm
        ' A message other than &H3 must leave the pop-up shown.
        Raise(main, "WndProc", Message.Create(main.Handle, &H5, IntPtr.Zero, IntPtr.Zero))
        Assert.IsTrue(pop.Visible)
        ' &H3 is the WM_MOVE that PMSG checks for, so the host moving hides the pop-up.
        Raise(main, "WndProc", Message.Create(main.Handle, &H3, IntPtr.Zero, IntPtr.Zero))
        Assert.IsFalse(pop.Visible)
    End Sub
End Class
