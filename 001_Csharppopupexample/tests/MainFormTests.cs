/*
 * NUnit fixture on an STA thread that opens a fresh frmMain for each test and checks how its
 * pop-up components show, answer and hide their forms. Input reaches controls in two ways: Press
 * and Call invoke protected members by reflection, and XClick sends real pointer events through
 * xdotool when only the message loop would see them. After every reflective call, Pump drains
 * queued messages so handlers have run before the asserts. Each pop-up form is read through its
 * component's RefToPopUpForm, and message boxes are closed by a timer that polls the open forms.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using NUnit.Framework;
using DemoPopUpVB;

namespace Csharp_popupexample;

// Drives the real frmMain under Xvfb: right-clicks and clicks go through the controls' own
// OnMouseDown/OnMouseUp/OnClick, so the handlers that frmMain and the pop-up forms attach run.
[TestFixture, Apartment(ApartmentState.STA)]
public class MainFormTests
{
	/// <summary>
	/// Includes NonPublic so GetField and GetMethod can reach private fields and protected members
	/// such as OnMouseDown and WndProc, which Press, Call and Get depend on.
	/// </summary>
	const BindingFlags Any = BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance;
	frmMain main;

	[SetUp]
	public void Open()
	{
		main = new frmMain();
		main.Show();
		// Every test starts on the second tab page, and a test that needs the first tab switches
		// back itself.
		main.TabControl1.SelectedIndex = 1;
		// Lets Show and the tab change finish before any test reads bounds or visibility.
		Pump();
	}

	[TearDown]
	public void Close()
	{
		main.Close();
		main.Dispose();
		// Drains the close and dispose messages before the next SetUp builds a new form.
		Pump();
	}

	static void Pump(int times = 5)
	{
		// With the default of 5 this gives at least 100 ms of sleep, with a DoEvents pass before
		// each sleep.
		for (int i = 0; i < times; i++) { Application.DoEvents(); Thread.Sleep(20); }
	}

	/// <summary>
	/// GetField returns null for an unknown name, so a misspelt field ends in a
	/// NullReferenceException rather than a clear failure.
	/// </summary>
	static T Get<T>(object o, string field) => (T)o.GetType().GetField(field, Any).GetValue(o);

	static void Call(object o, string method, params object[] args)
	{
		// The method is looked up by name alone, so an overloaded name would be ambiguous, and the
		// args must match its parameter types.
		o.GetType().GetMethod(method, Any).Invoke(o, args);
		Pump();
	}

	static void Press(Control c, MouseButtons button, Point p)
	{
		// The same args are used for press and release, so both happen at one point with a click
		// count of 1 and no drag.
		var e = new MouseEventArgs(button, 1, p.X, p.Y, 0);
		Call(c, "OnMouseDown", e);
		Call(c, "OnMouseUp", e);
	}

	static Point Middle(Rectangle r) => new Point(r.X + r.Width / 2, r.Y + r.Height / 2);

	// A real pointer event from the X server, for what only the message loop sees.
	static void XClick(Point screen, string button = "1")
	{
		// WaitForExit makes sure xdotool has sent the event before pumping, and Pump(20) then
		// allows at least 400 ms for it to arrive.
		Process.Start("xdotool", $"mousemove {screen.X} {screen.Y} click {button}").WaitForExit();
		Pump(20);
	}

	// Runs act while a timer closes any message box that it opens; returns the box's text.
	static string AnswerMessageBox(Action act)
	{
		string text = null;
		// A Windows Forms timer ticks on the UI thread whenever messages are pumped, including
		// inside the message box's own modal loop.
		var timer = new System.Windows.Forms.Timer { Interval = 50 };
		timer.Tick += (s, e) =>
		{
			foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
				if (f.GetType().Name == "MessageBoxForm")
				{
					// text stays null if no box opens, and if several boxes are found the last one
					// read wins.
					text = (string)f.GetType().GetField("msgbox_text", Any).GetValue(f);
					f.Close();
				}
		};
		timer.Start();
		act();
		Pump();
		// Stopped only after act and the extra Pump, so a box opened late in act is still
		// answered.
		timer.Stop();
		return text;
	}

	[Test]
	public void Start_OpensCentredWithBothTabsAndSelectsPopupLine()
	{
		// No window manager runs under Xvfb, so the activation a desktop gives is raised here.
		Call(main, "OnActivated", EventArgs.Empty);
		Rectangle area = Screen.PrimaryScreen.WorkingArea;
		// Integer halves are used on both sides, e.g. a 1024-wide area and a 600-wide form give
		// 512 - 300 = 212.
		Assert.AreEqual(area.Width / 2 - main.Width / 2, main.Left);
		StringAssert.Contains("What you have", main.TabControl1.TabPages[0].Text);
		StringAssert.Contains("What you can do with PopUp Control", main.TabControl1.TabPages[1].Text);
		Assert.AreEqual("popup", main.ListBox1.SelectedItem.ToString().Trim());
	}

	[Test]
	public void OrdinaryMenu_RightClickShowsThreeItems()
	{
		main.TabControl1.SelectedIndex = 0;
		Pump();
		int shown = 0;
		bool closed = false;
		// The menu's own loop runs until Escape, sent from another thread while it stays open.
		main.ContextMenu1.Popup += (s, e) =>
		{
			shown++;
			new Thread(() =>
			{
				// Sends Escape at most 20 times, 300 ms apart, which is about 6 seconds, and stops
				// early once closed is set.
				for (int i = 0; i < 20 && !closed; i++) { Thread.Sleep(300); Process.Start("xdotool", "key Escape").WaitForExit(); }
			}).Start();
		};
		XClick(main.PictureBox1.PointToScreen(new Point(20, 20)), "3");
		// XClick returns only after the menu's loop has ended, so setting closed here stops any
		// Escapes still pending.
		closed = true;
		Assert.AreEqual(1, shown);
		CollectionAssert.AreEqual(new[] { "...", "...", "..." }, main.ContextMenu1.MenuItems.Cast<MenuItem>().Select(m => m.Text));
	}

	[Test]
	public void CommandTree_OpensAtMouseAndClosesOnCommand()
	{
		int notified = 0;
		// Counts Notify raises, which should come only from picking a command.
		main.popListBox.Notify += (ref AlterS.PopUp s) => notified++;
		Press(main.ListBox1, MouseButtons.Right, new Point(30, 20));
		var tree = (frmTVW)main.popListBox.RefToPopUpForm;
		Assert.IsTrue(tree.Visible);
		// The tree's top-left corner sits exactly at the pressed point, converted to screen
		// coordinates.
		Assert.AreEqual(main.ListBox1.PointToScreen(new Point(30, 20)), tree.Location);

		TreeNode commands = tree.tvw.Nodes[0];
		commands.Expand();
		Press(tree.tvw, MouseButtons.Left, Middle(commands.Bounds));
		// The first press is on the Commands group itself and the second on its third child, and
		// only that second press notifies and hides the tree.
		Press(tree.tvw, MouseButtons.Left, Middle(commands.Nodes[2].Bounds));
		Assert.AreEqual(1, notified);
		Assert.IsFalse(tree.Visible);

		Press(main.ListBox1, MouseButtons.Right, new Point(30, 20));
		// A second right-click shows the same form again, visible and enabled.
		Assert.IsTrue(tree.Visible && tree.Enabled);
	}

	[Test]
	public void CommandTree_ExpandingAndGroupClicksKeepItOpen()
	{
		Press(main.ListBox1, MouseButtons.Right, new Point(30, 20));
		var tree = (frmTVW)main.popListBox.RefToPopUpForm;
		TreeNode commands = tree.tvw.Nodes[0];
		commands.Expand();
		Press(tree.tvw, MouseButtons.Left, Middle(commands.Bounds));
		Assert.IsTrue(tree.Visible);
		TreeNode another = commands.Nodes[5];
		Press(tree.tvw, MouseButtons.Left, Middle(another.Bounds));
		Assert.IsTrue(tree.Visible);
		another.Expand();
		// Neither the child at index 5, nor that child once expanded, nor its first child closes
		// the tree.
		Press(tree.tvw, MouseButtons.Left, Middle(another.Nodes[0].Bounds));
		Assert.IsTrue(tree.Visible);
	}

	[Test]
	public void InsertPicture_SpinnerPicksPictureAndClickInsertsIt()
	{
		Press(main.pic1, MouseButtons.Right, new Point(10, 10));
		var pop = (frmPic)main.PopPic1.RefToPopUpForm;
		Assert.IsTrue(pop.Visible);
		Assert.AreEqual(new[] { "Insert" }, pop.TabControl1.TabPages.Cast<TabPage>().Select(t => t.Text).ToArray());
		pop.NumericUpDown1.Value = 5;
		// A spinner value of 5 selects a picture whose pixel at (5, 5) is Orchid.
		Assert.AreEqual(Color.Orchid.ToArgb(), ((Bitmap)pop.pic.Image).GetPixel(5, 5).ToArgb());
		Call(pop.pic, "OnClick", EventArgs.Empty);
		// Same instance, not a copy: the main picture box takes the pop-up's Image object.
		Assert.AreSame(pop.pic.Image, main.pic1.Image);
		Assert.IsFalse(pop.Visible);
	}

	[Test]
	public void InsertOrResize_ClickInsertsAndScaleDrawsAtOnce()
	{
		Point corner = new Point(main.pic2.Width - 10, main.pic2.Height - 10);
		Press(main.pic2, MouseButtons.Right, corner);
		var pop = (frmPic)main.PopPic2.RefToPopUpForm;
		// pic2's pop-up has two tab pages, while pic1's has only "Insert".
		Assert.AreEqual(2, pop.TabControl1.TabPages.Count);
		Call(pop.pic, "OnClick", EventArgs.Empty);
		Assert.AreSame(pop.pic.Image, main.pic2.Image);
		Assert.IsFalse(pop.Visible);

		Press(main.pic2, MouseButtons.Right, corner);
		pop.RadioButton1.Checked = true;
		Assert.IsTrue(pop.Visible);
		// Checking RadioButton1 clears pic2's image and leaves the pop-up open.
		Assert.IsNull(main.pic2.Image);
		Rectangle client = main.pic2.RectangleToScreen(main.pic2.ClientRectangle);
		using (var shot = new Bitmap(client.Width, client.Height))
		{
			using (var g = Graphics.FromImage(shot))
				g.CopyFromScreen(client.Location, Point.Empty, client.Size);
			// Picture 0 is 193x54: at x 0.7 it covers 135x37 and leaves the rest blank.
			Assert.AreEqual(Color.Tomato.ToArgb(), shot.GetPixel(130, 30).ToArgb());
			// x 150 is past 135 and y 45 is past 37, so this pixel is in the blank part.
			Assert.AreNotEqual(Color.Tomato.ToArgb(), shot.GetPixel(150, 45).ToArgb());
		}
	}

	[Test]
	public void BookGrid_EightReadOnlyRowsAndRightClickShowsTheRow()
	{
		// dataGrid1 is not public, so it is read by reflection.
		var grid = Get<DataGridWithoutEdit>(main, "dataGrid1");
		Assert.AreEqual(8, main.dataSet1.Tables[0].Rows.Count);
		// Row r holds author r + 1 and title 99 - r, so row 7 gives 8 and 92.
		Assert.AreEqual("Author name 8", grid[7, 0]);
		Assert.AreEqual("Book title 92", grid[7, 1]);
		var column = (DataGridTextBoxColumn)grid.TableStyles[0].GridColumnStyles[0];
		grid.CurrentCell = new DataGridCell(2, 0);
		Pump();
		// Moving the current cell must not show the column's edit box.
		Assert.IsFalse(column.TextBox.Visible);

		// Cell (3, 1) is row 3, which gives author 4 and title 99 - 3 = 96.
		Press(grid, MouseButtons.Right, Middle(grid.GetCellBounds(3, 1)));
		var pop = (frmDataGrid)main.PopDataGrid.RefToPopUpForm;
		Assert.IsTrue(pop.Visible);
		Assert.AreEqual("Author name 4, Book title 96", pop.lblBook.Text);
		// Raising Notify with no subscriber must not throw.
		Assert.DoesNotThrow(() => main.PopDataGrid.RaiseEventNotify());
	}

	[Test]
	public void BookGrid_RowHeaderOpensAndColumnHeaderOrEmptySpaceDoNot()
	{
		var grid = Get<DataGridWithoutEdit>(main, "dataGrid1");
		var pop = (frmDataGrid)main.PopDataGrid.RefToPopUpForm;
		Rectangle cell = grid.GetCellBounds(5, 0);
		// 5 px left of cell (5, 0) is the row header of row 5, which still opens the pop-up for
		// that row.
		Press(grid, MouseButtons.Right, new Point(cell.Left - 5, cell.Top + 5));
		Assert.IsTrue(pop.Visible);
		Assert.AreEqual("Author name 6, Book title 94", pop.lblBook.Text);
		// Hidden explicitly so the next two presses start with the pop-up closed.
		main.PopDataGrid.HidePopUpForm();

		// 5 px above the first row is the column header, and the next press is near the grid's
		// bottom-right corner; neither may open the pop-up.
		Press(grid, MouseButtons.Right, new Point(cell.Left + 5, grid.GetCellBounds(0, 0).Top - 5));
		Press(grid, MouseButtons.Right, new Point(grid.Width - 10, grid.Height - 10));
		Assert.IsFalse(pop.Visible);
	}

	[Test]
	public void AddUser_ClickAddsUserUnderTheUsersGroup()
	{
		var nodes = main.TreeView1.Nodes;
		Assert.AreEqual(2, nodes.Count);
		Assert.AreEqual(5, nodes.Cast<TreeNode>().Sum(d => d.Nodes.Count));
		// Two departments hold five groups, and those groups hold seven users.
		Assert.AreEqual(7, nodes.Cast<TreeNode>().SelectMany(d => d.Nodes.Cast<TreeNode>()).Sum(g => g.Nodes.Count));

		TreeNode group = nodes[0].Nodes[0];
		group.Collapse();
		Press(main.TreeView1, MouseButtons.Right, Middle(nodes[0].Nodes[1].Bounds));
		// The right-click is on the second group, but the selected node is then moved to a user in
		// the first group, so the new user must land in that user's parent group.
		main.TreeView1.SelectedNode = group.Nodes[0];
		var users = (frmTB)main.popTVW.RefToPopUpForm;
		Assert.IsTrue(users.Visible);
		Assert.AreEqual(25, users.ListView1.Items.Count);
		// Index 4 with the default US_ prefix is US_user5, as names count from 1.
		PickUser(users, 4);
		Assert.AreEqual("US_user5", group.LastNode.Text);
		Assert.IsTrue(group.IsExpanded);
		Assert.IsFalse(users.Visible);
	}

	static void PickUser(frmTB users, int index)
	{
		Point p = Middle(users.ListView1.Items[index].Bounds);
		// OnClick carries no position, so the pointer is first moved over the item to make the
		// click pick that item.
		Call(users.ListView1, "OnMouseMove", new MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, 0));
		Call(users.ListView1, "OnClick", EventArgs.Empty);
	}

	[Test]
	public void AddUser_DuplicateAndDepartmentAreRefused()
	{
		TreeNode department = main.TreeView1.Nodes[0], group = department.Nodes[0];
		var users = (frmTB)main.popTVW.RefToPopUpForm;
		Press(main.TreeView1, MouseButtons.Right, Middle(group.Bounds));
		PickUser(users, 0);
		Press(main.TreeView1, MouseButtons.Right, Middle(group.Bounds));
		string text = AnswerMessageBox(() => PickUser(users, 0));
		Assert.AreEqual("Group 'Technical writers' already contains the user 'US_user1'.", text);
		// The refused second pick must leave exactly one US_user1 in the group.
		Assert.AreEqual(1, group.Nodes.Cast<TreeNode>().Count(n => n.Text == "US_user1"));

		// Right-clicking a department shows a message box instead of the user list.
		text = AnswerMessageBox(() => Press(main.TreeView1, MouseButtons.Right, Middle(department.Bounds)));
		Assert.AreEqual("Users can be added to group only.", text);
		Assert.IsFalse(users.Visible);
	}

	[Test]
	public void AddUser_ToolbarSwitchesThePrefix()
	{
		Press(main.TreeView1, MouseButtons.Right, Middle(main.TreeView1.Nodes[0].Nodes[0].Bounds));
		var users = (frmTB)main.popTVW.RefToPopUpForm;
		string[] prefixes = { "US_", "UK_", "CAN_", "GR_", "RUS_" };
		// Going from the last button back to the first means the very first click already changes
		// away from the default prefix.
		for (int i = 4; i >= 0; i--)
		{
			ToolBarButton button = users.ToolBar1.Buttons[i];
			Call(users.ToolBar1, "OnButtonClick", new ToolBarButtonClickEventArgs(button));
			Assert.AreEqual(prefixes[i] + "user1", users.ListView1.Items[0].Text);
			// Exactly one button stays pushed, and it is the one just clicked.
			Assert.AreEqual(new[] { i }, Enumerable.Range(0, 5).Where(k => users.ToolBar1.Buttons[k].Pushed).ToArray());
		}
	}

	[Test]
	public void PickDate_WritesLongDateAndSelectsIt()
	{
		var box = Get<TextBoxWithoutStandardPopup>(main, "txtCalendar");
		Press(box, MouseButtons.Right, new Point(5, 5));
		var pop = (frmCalendar)main.popCalendar.RefToPopUpForm;
		Assert.IsTrue(pop.Visible);
		var day = new DateTime(2026, 12, 24);
		pop.MonthCalendar1.SetDate(day);
		// DateSelected is raised directly, with the chosen day as both start and end of the range.
		Call(pop.MonthCalendar1, "OnDateSelected", new DateRangeEventArgs(day, day));
		Assert.AreEqual(day.ToLongDateString(), box.Text);
		// The whole written date is left selected.
		Assert.AreEqual(box.Text, box.SelectedText);
		Assert.IsFalse(pop.Visible);
	}

	[Test]
	public void ClickAway_ClosesOnlyFromOutsideAndReopens()
	{
		var grid = Get<DataGridWithoutEdit>(main, "dataGrid1");
		Point cell = Middle(grid.GetCellBounds(1, 0));
		Press(grid, MouseButtons.Right, cell);
		Form pop = main.PopDataGrid.RefToPopUpForm;
		XClick(pop.PointToScreen(new Point(20, 5)));
		// A real click inside the pop-up leaves it open, while the click on ListBox1 below it
		// closes it.
		Assert.IsTrue(pop.Visible);
		XClick(main.ListBox1.PointToScreen(new Point(20, 20)));
		Assert.IsFalse(pop.Visible);
		Press(grid, MouseButtons.Right, cell);
		Assert.IsTrue(pop.Visible);
	}

	[Test]
	public void HostHook_OnlyTheHostMovingHidesThePopUp()
	{
		// Gives main's WndProc the pop-up it should hide.
		main.aux = main.popCalendar;
		Press(Get<TextBoxWithoutStandardPopup>(main, "txtCalendar"), MouseButtons.Right, new Point(5, 5));
		Form pop = main.popCalendar.RefToPopUpForm;
		Call(main, "WndProc", Message.Create(main.Handle, 0x0005, IntPtr.Zero, IntPtr.Zero));
		Assert.IsTrue(pop.Visible);
		Call(main, "WndProc", Message.Create(main.Handle, 0x0003, IntPtr.Zero, IntPtr.Zero));
		// The first message leaves the pop-up shown, and only the second hides it.
		Assert.IsFalse(pop.Visible);
	}
}
