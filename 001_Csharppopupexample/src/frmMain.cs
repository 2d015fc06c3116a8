/*
 * A Windows Forms demo window that attaches popup tool windows to a text box, a tree view, a list
 * box, two picture boxes and a data grid. On load, each of the six PopUp components is given a
 * form to show and the control it belongs to. Right mouse-up handlers on those controls call
 * ShowForm at the click point, and Notify handlers read results from the popup form back into the
 * control. A Hashtable keyed by node tag strings lets AddNode find parent nodes and reject
 * duplicate keys. WndProc passes every message to the aux PopUp whenever it is set.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Windows.Forms;
using System.Resources;

namespace Csharp_popupexample
{

	public class frmMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// Stays false until the first Activated event has run its one-time centering and list
		/// selection.
		/// </summary>
		private bool start =false;
		/// <summary>
		/// When non-null, WndProc hands each window message to its PMSG before base handling.
		/// </summary>
		public AlterS.PopUp aux;//Only for hooking
		internal System.Windows.Forms.TabControl TabControl1;
		internal System.Windows.Forms.TabPage TabPage1;
		internal System.Windows.Forms.TabPage TabPage2;
		internal System.Windows.Forms.PictureBox PictureBox1;
		internal System.Windows.Forms.Label Label2;
		internal AlterS.PopUp popCalendar;
		internal System.Windows.Forms.ImageList ImageList1;
		internal System.Windows.Forms.TreeView TreeView1;
		internal System.Windows.Forms.PictureBox pic2;
		internal System.Windows.Forms.PictureBox pic1;
		internal AlterS.PopUp PopPic1;
		internal System.Windows.Forms.GroupBox GroupBox1;
		internal System.Windows.Forms.ListBox ListBox1;
		internal AlterS.PopUp popListBox;
		internal System.Windows.Forms.Label Label11;
		internal System.Windows.Forms.ContextMenu ContextMenu1;
		internal System.Windows.Forms.MenuItem MenuItem1;
		internal System.Windows.Forms.MenuItem MenuItem3;
		internal System.Windows.Forms.MenuItem MenuItem4;
		/// <summary>
		/// Maps each node Key (also stored as the node's Tag) to its TreeNode. Hashtable.Add throws
		/// ArgumentException on a repeated key, which is how a user already in a group is detected.
		/// </summary>
		private Hashtable colNodes = new Hashtable();
		private TextBoxWithoutStandardPopup txtCalendar;
		internal AlterS.PopUp popTVW;
		internal AlterS.PopUp PopPic2;
		internal System.Data.DataSet dataSet1;
		internal AlterS.PopUp PopDataGrid;
		private DataGridWithoutEdit dataGrid1;

		//****************Standart stuff*********************
		private System.ComponentModel.IContainer components;
		public frmMain()
		{
			InitializeComponent();
		}

		protected override void Dispose( bool disposing )
		{
			if(disposing)
				if (components != null) 
					components.Dispose();

			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmMain));
			this.TabControl1 = new System.Windows.Forms.TabControl();
			this.TabPage1 = new System.Windows.Forms.TabPage();
			this.Label2 = new System.Windows.Forms.Label();
			this.PictureBox1 = new System.Windows.Forms.PictureBox();
			this.ContextMenu1 = new System.Windows.Forms.ContextMenu();
			this.MenuItem1 = new System.Windows.Forms.MenuItem();
			this.MenuItem3 = new System.Windows.Forms.MenuItem();
			this.MenuItem4 = new System.Windows.Forms.MenuItem();
			this.TabPage2 = new System.Windows.Forms.TabPage();
			this.Label11 = new System.Windows.Forms.Label();
			this.GroupBox1 = new System.Windows.Forms.GroupBox();
			this.popCalendar = new AlterS.PopUp();
			this.popListBox = new AlterS.PopUp();
			this.PopPic1 = new AlterS.PopUp();
			this.PopPic2 = new AlterS.PopUp();
			this.PopDataGrid = new AlterS.PopUp();
			this.popTVW = new AlterS.PopUp();
			this.txtCalendar = new TextBoxWithoutStandardPopup();
			this.TreeView1 = new System.Windows.Forms.TreeView();
			this.ImageList1 = new System.Windows.Forms.ImageList(this.components);
			this.pic2 = new System.Windows.Forms.PictureBox();
			this.pic1 = new System.Windows.Forms.PictureBox();
			this.ListBox1 = new System.Windows.Forms.ListBox();
			this.dataGrid1 = new DataGridWithoutEdit();
			this.dataSet1 = new System.Data.DataSet();
			this.TabControl1.SuspendLayout();
			this.TabPage1.SuspendLayout();
			this.TabPage2.SuspendLayout();
			this.GroupBox1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.dataGrid1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dataSet1)).BeginInit();
			this.SuspendLayout();
			// 
			// TabControl1
			// 
			this.TabControl1.Controls.Add(this.TabPage1);
			this.TabControl1.Controls.Add(this.TabPage2);
			this.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.TabControl1.Location = new System.Drawing.Point(16, 16);
			this.TabControl1.Name = "TabControl1";
			this.TabControl1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TabControl1.SelectedIndex = 0;
			this.TabControl1.Size = new System.Drawing.Size(618, 467);
			this.TabControl1.TabIndex = 5;
			// 
			// TabPage1
			// 
			this.TabPage1.Controls.Add(this.Label2);
			this.TabPage1.Controls.Add(this.PictureBox1);
			this.TabPage1.Font = new System.Drawing.Font("Verdana", 7.8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.TabPage1.Location = new System.Drawing.Point(4, 22);
			this.TabPage1.Name = "TabPage1";
			this.TabPage1.Size = new System.Drawing.Size(610, 441);
			this.TabPage1.TabIndex = 0;
			this.TabPage1.Text = "        What you have ><       ";
			// 
			// Label2
			// 
			this.Label2.Location = new System.Drawing.Point(106, 162);
			this.Label2.Name = "Label2";
			this.Label2.Size = new System.Drawing.Size(436, 22);
			this.Label2.TabIndex = 3;
			this.Label2.Text = "Right-click the picture box to open the ordinary popup menu:";
			this.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// PictureBox1
			// 
			this.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.PictureBox1.ContextMenu = this.ContextMenu1;
			this.PictureBox1.Location = new System.Drawing.Point(200, 188);
			this.PictureBox1.Name = "PictureBox1";
			this.PictureBox1.Size = new System.Drawing.Size(236, 72);
			this.PictureBox1.TabIndex = 2;
			this.PictureBox1.TabStop = false;
			// 
			// ContextMenu1
			// 
			this.ContextMenu1.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
																						 this.MenuItem1,
																						 this.MenuItem3,
																						 this.MenuItem4});
			// 
			// MenuItem1
			// 
			this.MenuItem1.Index = 0;
			this.MenuItem1.Text = "...";
			// 
			// MenuItem3
			// 
			this.MenuItem3.Index = 1;
			this.MenuItem3.Text = "...";
			// 
			// MenuItem4
			// 
			this.MenuItem4.Index = 2;
			this.MenuItem4.Text = "...";
			// 
			// TabPage2
			// 
			this.TabPage2.Controls.Add(this.Label11);
			this.TabPage2.Controls.Add(this.GroupBox1);
			this.TabPage2.DockPadding.Bottom = 16;
			this.TabPage2.DockPadding.Left = 16;
			this.TabPage2.DockPadding.Right = 16;
			this.TabPage2.DockPadding.Top = 48;
			this.TabPage2.Font = new System.Drawing.Font("Tahoma", 7.2F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.TabPage2.Location = new System.Drawing.Point(4, 22);
			this.TabPage2.Name = "TabPage2";
			this.TabPage2.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.TabPage2.Size = new System.Drawing.Size(610, 441);
			this.TabPage2.TabIndex = 1;
			this.TabPage2.Text = "<---                    What you can do with PopUp Control                    --->";
			this.TabPage2.Visible = false;
			// 
			// Label11
			// 
			this.Label11.Anchor = System.Windows.Forms.AnchorStyles.Top;
			this.Label11.BackColor = System.Drawing.SystemColors.ControlDark;
			this.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.Label11.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.Label11.ForeColor = System.Drawing.Color.White;
			this.Label11.Location = new System.Drawing.Point(16, 16);
			this.Label11.Name = "Label11";
			this.Label11.Size = new System.Drawing.Size(578, 23);
			this.Label11.TabIndex = 25;
			this.Label11.Text = "With PopUp you can create any popup menus and tool windows in almost no time";
			this.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// GroupBox1
			// 
			this.GroupBox1.Controls.Add(this.popCalendar);
			this.GroupBox1.Controls.Add(this.popListBox);
			this.GroupBox1.Controls.Add(this.PopPic1);
			this.GroupBox1.Controls.Add(this.PopPic2);
			this.GroupBox1.Controls.Add(this.PopDataGrid);
			this.GroupBox1.Controls.Add(this.popTVW);
			this.GroupBox1.Controls.Add(this.txtCalendar);
			this.GroupBox1.Controls.Add(this.TreeView1);
			this.GroupBox1.Controls.Add(this.pic2);
			this.GroupBox1.Controls.Add(this.pic1);
			this.GroupBox1.Controls.Add(this.ListBox1);
			this.GroupBox1.Controls.Add(this.dataGrid1);
			this.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.GroupBox1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.GroupBox1.Location = new System.Drawing.Point(16, 48);
			this.GroupBox1.Name = "GroupBox1";
			this.GroupBox1.Size = new System.Drawing.Size(578, 377);
			this.GroupBox1.TabIndex = 8;
			this.GroupBox1.TabStop = false;
			// 
			// popCalendar
			// 
			this.popCalendar.BackColor = System.Drawing.SystemColors.Window;
			this.popCalendar.DockPadding.All = 2;
			this.popCalendar.Location = new System.Drawing.Point(552, 339);
			this.popCalendar.Name = "popCalendar";
			this.popCalendar.Size = new System.Drawing.Size(20, 20);
			this.popCalendar.SmoothAppearance = true;
			this.popCalendar.TabIndex = 20;
			this.popCalendar.Visible = false;
			// 
			// popListBox
			// 
			this.popListBox.BackColor = System.Drawing.SystemColors.Window;
			this.popListBox.DockPadding.All = 2;
			this.popListBox.Location = new System.Drawing.Point(263, 24);
			this.popListBox.Name = "popListBox";
			this.popListBox.Size = new System.Drawing.Size(20, 20);
			this.popListBox.SmoothAppearance = true;
			this.popListBox.TabIndex = 7;
			this.popListBox.Visible = false;
			// 
			// PopPic1
			// 
			this.PopPic1.BackColor = System.Drawing.SystemColors.Window;
			this.PopPic1.DockPadding.All = 2;
			this.PopPic1.Location = new System.Drawing.Point(552, 24);
			this.PopPic1.Name = "PopPic1";
			this.PopPic1.Size = new System.Drawing.Size(20, 20);
			this.PopPic1.SmoothAppearance = true;
			this.PopPic1.TabIndex = 5;
			this.PopPic1.Visible = false;
			// 
			// PopPic2
			// 
			this.PopPic2.BackColor = System.Drawing.SystemColors.Window;
			this.PopPic2.DockPadding.All = 2;
			this.PopPic2.Location = new System.Drawing.Point(263, 144);
			this.PopPic2.Name = "PopPic2";
			this.PopPic2.Size = new System.Drawing.Size(20, 20);
			this.PopPic2.SmoothAppearance = true;
			this.PopPic2.TabIndex = 17;
			this.PopPic2.Visible = false;
			// 
			// PopDataGrid
			// 
			this.PopDataGrid.BackColor = System.Drawing.SystemColors.Window;
			this.PopDataGrid.DockPadding.All = 2;
			this.PopDataGrid.Location = new System.Drawing.Point(552, 144);
			this.PopDataGrid.Name = "PopDataGrid";
			this.PopDataGrid.Size = new System.Drawing.Size(20, 20);
			this.PopDataGrid.SmoothAppearance = false;
			this.PopDataGrid.TabIndex = 18;
			this.PopDataGrid.Visible = false;
			// 
			// popTVW
			// 
			this.popTVW.BackColor = System.Drawing.SystemColors.Window;
			this.popTVW.DockPadding.All = 2;
			this.popTVW.Location = new System.Drawing.Point(263, 264);
			this.popTVW.Name = "popTVW";
			this.popTVW.Size = new System.Drawing.Size(20, 20);
			this.popTVW.SmoothAppearance = true;
			this.popTVW.TabIndex = 19;
			this.popTVW.Visible = false;
			// 
			// txtCalendar
			// 
			this.txtCalendar.Location = new System.Drawing.Point(312, 339);
			this.txtCalendar.Name = "txtCalendar";
			this.txtCalendar.Size = new System.Drawing.Size(242, 20);
			this.txtCalendar.TabIndex = 21;
			this.txtCalendar.Text = "Right click...";
			// 
			// TreeView1
			// 
			this.TreeView1.HideSelection = false;
			this.TreeView1.ImageList = this.ImageList1;
			this.TreeView1.Indent = 25;
			this.TreeView1.Location = new System.Drawing.Point(22, 264);
			this.TreeView1.Name = "TreeView1";
			this.TreeView1.Size = new System.Drawing.Size(242, 95);
			this.TreeView1.TabIndex = 12;
			// 
			// ImageList1
			// 
			this.ImageList1.ImageSize = new System.Drawing.Size(16, 16);
			this.ImageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageList1.ImageStream")));
			this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// pic2
			// 
			this.pic2.BackColor = System.Drawing.SystemColors.Window;
			this.pic2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.pic2.Location = new System.Drawing.Point(22, 144);
			this.pic2.Name = "pic2";
			this.pic2.Size = new System.Drawing.Size(242, 95);
			this.pic2.TabIndex = 10;
			this.pic2.TabStop = false;
			// 
			// pic1
			// 
			this.pic1.BackColor = System.Drawing.SystemColors.Window;
			this.pic1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.pic1.Location = new System.Drawing.Point(312, 24);
			this.pic1.Name = "pic1";
			this.pic1.Size = new System.Drawing.Size(242, 95);
			this.pic1.TabIndex = 9;
			this.pic1.TabStop = false;
			// 
			// ListBox1
			// 
			this.ListBox1.Items.AddRange(new object[] {
														  "\tRight-click",
														  "\t      the controls",
														  "\t\tto open",
														  "\t\t       custom",
														  "\t\tpopup",
														  "\t        forms"});
			this.ListBox1.Location = new System.Drawing.Point(22, 24);
			this.ListBox1.Name = "ListBox1";
			this.ListBox1.Size = new System.Drawing.Size(242, 95);
			this.ListBox1.TabIndex = 8;
			// 
			// dataGrid1
			// 
			this.dataGrid1.DataMember = "";
			this.dataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText;
			this.dataGrid1.Location = new System.Drawing.Point(312, 144);
			this.dataGrid1.Name = "dataGrid1";
			this.dataGrid1.Size = new System.Drawing.Size(242, 168);
			this.dataGrid1.TabIndex = 0;
			// 
			// dataSet1
			// 
			this.dataSet1.DataSetName = "NewDataSet";
			this.dataSet1.Locale = new System.Globalization.CultureInfo("en-US");
			// 
			// frmMain
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(650, 499);
			this.Controls.Add(this.TabControl1);
			this.DockPadding.All = 16;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.Name = "frmMain";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "AlterSourcing PopUp Demo";
			this.Load += new System.EventHandler(this.frmMain_Load);
			this.TabControl1.ResumeLayout(false);
			this.TabPage1.ResumeLayout(false);
			this.TabPage2.ResumeLayout(false);
			this.GroupBox1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.dataGrid1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dataSet1)).EndInit();
			this.ResumeLayout(false);
		}

		[STAThread]
		static void Main() 
		{
			Application.Run(new frmMain());
		}

		/// <summary>
		/// The message reaches aux.PMSG first and then still goes through normal base processing.
		/// </summary>
		protected override void WndProc(ref Message m)
		{
			if(aux != null)
				aux.PMSG(ref m);

			base.WndProc (ref m);
		}
		//**********************************


		#region Standart stuff

		//**********************************
		//			Normal code
		//**********************************

		private void frmMain_Load(object sender, System.EventArgs e)
		{

			// Each popup is set up in the same order: create the form, hand it to the PopUp, bind
			// the owning control, then hide the form so it stays out of sight until its PopUp
			// shows it.
			Form aForm = new frmCalendar();
			popCalendar.SetFormToPopUp(aForm);
			popCalendar.SetParentObject(txtCalendar);
			aForm.Hide();

			// frmTB goes to the tree view popup, and frmTVW goes to the list box popup.
			aForm = new frmTB();
			popTVW.SetFormToPopUp(aForm);
			popTVW.SetParentObject(TreeView1);
			aForm.Hide();
			//--------------
			aForm = new frmTVW();
			popListBox.SetFormToPopUp(aForm);
			popListBox.SetParentObject(ListBox1);
			aForm.Hide();
			//--------------
			frmPic apic = new frmPic();
			PopPic1.SetFormToPopUp(apic);
			PopPic1.SetParentObject(pic1);
			apic.Hide();
			apic.InitParams(0);

			
			//--------------
			apic = new frmPic();
			PopPic2.SetFormToPopUp(apic);
			PopPic2.SetParentObject(pic2);
			apic.Hide();
			apic.InitParams(1);
			//--------------
			aForm = new frmDataGrid();
			PopDataGrid.SetFormToPopUp(aForm);
			PopDataGrid.SetParentObject(dataGrid1);
			aForm.Hide();
			//--------------

			AddHandlers();

			// FillTVW and LoadGridData run after AddHandlers. The grid's MouseUp handler is
			// attached inside LoadGridData.
			FillTVW();
			LoadGridData();
			// Attached last, so the one-time centering in frmMain_Activated runs once the form is
			// first activated.
			this.Activated+=new EventHandler(frmMain_Activated);

		}
		private void AddHandlers()
		{
			txtCalendar.MouseUp+=new MouseEventHandler(txtCalendar_MouseUp);
			popCalendar.Notify+=new AlterS.PopUp.NotifyEventHandler(popCalendar_Notify);
			popTVW.Notify+=new AlterS.PopUp.NotifyEventHandler(popTVW_Notify);

			TreeView1.MouseUp+=new MouseEventHandler(TreeView1_MouseUp);
			ListBox1.MouseUp+=new MouseEventHandler(ListBox1_MouseUp);
			popListBox.BeforePopUp+=new AlterS.PopUp.BeforePopUpEventHandler(popListBox_BeforePopUp);
			PopPic1.Notify+=new AlterS.PopUp.NotifyEventHandler(PopPic_Notify);
			PopPic2.Notify+=new AlterS.PopUp.NotifyEventHandler(PopPic_Notify);
			PopDataGrid.Notify+=new AlterS.PopUp.NotifyEventHandler(PopPic_Notify);
			pic1.MouseUp+=new MouseEventHandler(pic1_MouseUp);
			pic2.MouseUp+=new MouseEventHandler(pic2_MouseUp);

		}

		/*********************************************
		*					Calendar
		*********************************************/
		private void txtCalendar_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// Only the right button opens the popup, at the pointer position relative to the text
			// box.
			if(e.Button==MouseButtons.Right)
				popCalendar.ShowForm(e.X,e.Y);
		}

		private void popCalendar_Notify(ref AlterS.PopUp sender)
		{
			// Casts the popup form to frmCalendar, copies the selected start date as a long date
			// string into the text box, then focuses it and selects all of its text.
			frmCalendar toSet =  (frmCalendar) sender.RefToPopUpForm;

			txtCalendar.Text = toSet.MonthCalendar1.SelectionStart.ToLongDateString();
			txtCalendar.Focus();
			txtCalendar.SelectAll();
		}


		/*********************************************
		*					TreeView
		*********************************************/
		private void popTVW_Notify(ref AlterS.PopUp sender)
		{
			
			frmTB toSet = null;
			TreeNode currentNode = null;
			try
			{
				toSet =  (frmTB) popTVW.RefToPopUpForm;
				// The first character of the selected node's Tag picks the group. "U" (user) means
				// its parent group, and "G" means the node itself. For "O" nodes,
				// TreeView1_MouseUp shows a message instead of opening this popup.
				switch(TreeView1.SelectedNode.Tag.ToString().Substring(0,1))
				{
					case  "U":
						currentNode = TreeView1.SelectedNode.Parent;
						break;
					case "G":
						currentNode = TreeView1.SelectedNode;
						break;				
				}
			
				// The new key is "U" + user + group key. For example, SpecifiedUser "User8" under
				// GA1 gives "UUser8GA1", drawn with user image 2. A repeated key makes AddNode
				// remove the new node and rethrow, which is caught below.
				AddNode(TreeView1,
					currentNode.Tag.ToString(),
					"U"+toSet.SpecifiedUser+currentNode.Tag,toSet.SpecifiedUser, 2);
				
				currentNode.Expand();
				
			}
			catch(ArgumentException)
			{
				// Activate returns focus to the main form after the message box.
				MessageBox.Show(this, "Group '"+currentNode.Text+"' already contains the user '"+toSet.SpecifiedUser+"'." ,"Example", MessageBoxButtons.OK, MessageBoxIcon.Information);
				this.Activate();
			}

		}


		/*********************************************
		* TreeView - right-click selects the node
		*********************************************/
		private void TreeView1_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// Selects the node under the pointer first, so a right-click acts on it. A click on
			// empty space keeps the previous selection.
			TreeNode nd = TreeView1.GetNodeAt(e.X,e.Y);
			if(nd!=null)
				TreeView1.SelectedNode = nd;
			if(e.Button==MouseButtons.Right)
			{
				// Tags starting with "O" belong to the top-level nodes created in FillTVW (keys
				// "OU1" and "OU2").
				if(TreeView1.SelectedNode.Tag.ToString().Substring(0,1) =="O")
					MessageBox.Show(this, "Users can be added to group only." ,"Example", MessageBoxButtons.OK, MessageBoxIcon.Information);
				else
					popTVW.ShowForm(e.X,e.Y);
			}
		}

		/*********************************************
		*					ListBox (but not really)
		*********************************************/
		private void ListBox1_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if(e.Button==MouseButtons.Right)
				popListBox.ShowForm(e.X,e.Y);
		}

		private void popListBox_BeforePopUp(ref AlterS.PopUp sender)
		{
			// Re-enables the popup form each time before it is shown.
			sender.RefToPopUpForm.Enabled = true;
		}

		/*********************************************
		*					PictureBoxes
		*********************************************/
		private void PopPic_Notify(ref AlterS.PopUp sender)
		{
			
			// Shared by PopPic1, PopPic2 and PopDataGrid, which are told apart by component Name.
			// PopDataGrid needs no action here.
			frmPic apic = sender.RefToPopUpForm as frmPic;
			switch(sender.Name)
			{
				case"PopPic1":
					this.pic1.Image =apic.pic.Image;
					break;
				case"PopPic2":
					switch(apic.DataExchangeMode)
					{
						// Mode 1 copies the image. Mode 2 clears the box and lets it repaint
						// through DoEvents, then draws the image scaled from the top-left corner.
						// For example, a 200x100 pic with NewScale 0.5 draws into a 100x50
						// rectangle.
						case 1:
							this.pic2.Image =apic.pic.Image;
							break;
						case 2:
							this.pic2.Image = null;
							Application.DoEvents();
							Graphics g = pic2.CreateGraphics();
							System.Drawing.Rectangle rc = new Rectangle(0,0, (int)(apic.pic.Width * apic.NewScale),(int)( apic.pic.Height * apic.NewScale));
							g.DrawImage(apic.pic.Image, rc);
							g.Dispose();
							break;
					}
					break;
				case"PopDataGrid":
					break;
				default:
					break;
			}
		}

		private void pic1_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if(e.Button==MouseButtons.Right)
				PopPic1.ShowForm(e.X,e.Y);			
		}

		private void pic2_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if(e.Button==MouseButtons.Right)
				PopPic2.ShowForm(e.X,e.Y);		
		}

		private void frmMain_Activated(object sender, System.EventArgs e)
		{
			if(!start)
			{
				//set mainform to center
				Rectangle srect = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea;
				// Centers on the primary screen's working area. For example, a 1280-wide area and
				// a 656-wide form give Left = 640 - 328 = 312.
				Left=srect.Size.Width /2  - this.Width /2 ;
				Top = srect.Size.Height/2 - this.Height /2 ;
				//then focus
				ListBox1.Focus();
				// Selects the fifth item, the "\t\tpopup" line.
				ListBox1.SelectedIndex = 4;
			
				start = true;
			}
		}

		/*********************************************
		*				TreeView stuff
		*********************************************/
		private void FillTVW()
		{
			TreeNode tn;
			// Parents must be added before their children, because AddNode finds the parent by key
			// in colNodes. An unknown parent key adds nothing and returns null.
			tn = AddNode(TreeView1,"","OU1","OU=WestDepartment", 0);
			AddNode(TreeView1,"","OU2","OU=EastDepartment", 0);
			TreeNode tn2;
			tn2 = AddNode(TreeView1,"OU1","GA1","Technical writers",1);
			AddNode(TreeView1,"OU1","GA2","Engeneers",1);
			AddNode(TreeView1,"OU2","GB1","Technical support",1);
			AddNode(TreeView1,"OU2","GB2","Technical writers",1);
			AddNode(TreeView1,"OU2","GB3","Engeneers",1);
			AddNode(TreeView1,"GA1","UUser1GA1","User1",2);
			AddNode(TreeView1,"GA2","UUser2GA2","User2",2);
			AddNode(TreeView1,"GA2","UUser3GA2","User3",2);
			AddNode(TreeView1,"GB1","UUser4GB1","User4",2);
			AddNode(TreeView1,"GB2","UUser5GB2","User5",2);
			AddNode(TreeView1,"GB2","UUser6GB2","User6",2);
			AddNode(TreeView1,"GB3","UUser7GB3","User7",2);

			// Shows the first department expanded, with its first group selected.
			tn.Expand();
			tn.EnsureVisible();
			TreeView1.SelectedNode=tn2;
		}

		/// <summary>
		/// An empty ParentNodeKey adds a root node. Otherwise the parent is looked up by key and
		/// selected as a side effect before the child is added. In the catch block, a message
		/// starting with the Hashtable duplicate-key text removes the node just added before the
		/// exception is rethrown.
		/// </summary>
		private TreeNode AddNode(TreeView tv, string ParentNodeKey, string Key,string text,int ImageInd)
		{
			TreeNode parentNode;
			TreeNode currNode=null;
			try
			{
				if(ParentNodeKey == "")
				{
					currNode = tv.Nodes.Add(text);
					currNode.ImageIndex = ImageInd;
					currNode.SelectedImageIndex = ImageInd;
					currNode.Tag = Key;
					this.colNodes.Add(Key, currNode);
				}
				else
				{
					parentNode = (TreeNode)colNodes[ParentNodeKey];
					if(parentNode != null)
					{
						tv.SelectedNode = parentNode;
						currNode = tv.SelectedNode.Nodes.Add(text);
						currNode.ImageIndex = ImageInd;
						currNode.SelectedImageIndex = ImageInd;
						currNode.Tag = Key;
						this.colNodes.Add(Key, currNode);
					}
				}
				// Null when the parent key was not found.
				return currNode;
			}
			catch(Exception err)			
			{
				if(err.Message.StartsWith("Item has already been added."))
					currNode.Remove();
				throw(err);
			}
		}
		/*********************************************
		*				DataGrid stuff
		*********************************************/
		public void LoadGridData()
		{
			// Builds a two-column "Books" table with 8 rows, from "Author name 1" / "Book title
			// 99" through "Author name 8" / "Book title 92".
			System.Data.DataTable t = new DataTable("Books");
			
			System.Data.DataColumn c_AuthorCol = new DataColumn("Author");
			System.Data.DataColumn c_BookCol = new DataColumn("Book");
			System.Windows.Forms.DataGridTableStyle tableStyle = new DataGridTableStyle();
			DataGrid_NO_TextBoxColumn authorColStyle = new DataGrid_NO_TextBoxColumn();
			DataGrid_NO_TextBoxColumn bookColStyle = new DataGrid_NO_TextBoxColumn();

			t.Columns.Add(c_AuthorCol);
			t.Columns.Add(c_BookCol);

			dataSet1.Tables.Add(t);

			
			System.Data.DataRow r;
			for(int ind=1;ind<=8;ind++)
			{
				r = t.NewRow();
				r[0]="Author name "+ind;
				r[1]="Book title "+(100-ind);
				t.Rows.Add(r);
			}
			authorColStyle.HeaderText = "Author";
			authorColStyle.MappingName = "Author";
			authorColStyle.Width = 90;  

			bookColStyle.HeaderText = "Book";
			bookColStyle.MappingName = "Book";
			bookColStyle.Width = 100;

			//table format

			tableStyle.AlternatingBackColor = System.Drawing.Color.AliceBlue;
			tableStyle.HeaderBackColor = System.Drawing.Color.LightSlateGray;
			tableStyle.HeaderForeColor = Color.White;
			this.dataGrid1.BackgroundColor= Color.WhiteSmoke;
			tableStyle.RowHeaderWidth = 25;


			// Use the table name as the table style name.
			tableStyle.MappingName = "Books";

			// Add the column styles to the table style
				tableStyle.GridColumnStyles.AddRange(
				new System.Windows.Forms.DataGridColumnStyle[] {authorColStyle,bookColStyle} );

			//caption
			this.dataGrid1.CaptionVisible = false;
			//Readonly
			this.dataGrid1.ReadOnly = true;


			// Bind the DataGrid values to the table

			dataGrid1.DataSource =dataSet1.Tables[0];
			// Add the table styles to the DataGrid.
			dataGrid1.TableStyles.Add(tableStyle);
			dataGrid1.Show();
			// Attached here rather than in AddHandlers, once the grid is bound.
			dataGrid1.MouseUp+=new MouseEventHandler(dataGrid1_MouseUp);
		}
		private void dataGrid1_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if(e.Button== MouseButtons.Right)
			{	
				System.Windows.Forms.DataGrid.HitTestInfo hti = dataGrid1.HitTest(e.X,e.Y);
				// Only cells and row headers open the popup, and a cell click also moves the
				// current row. The popup's label is filled before ShowForm with that row's author
				// and book, e.g. row 0 gives "Author name 1, Book title 99".
				if(hti.Type == DataGrid.HitTestType.Cell || hti.Type==DataGrid.HitTestType.RowHeader)
				{
					if(hti.Type == DataGrid.HitTestType.Cell)
						this.dataGrid1.CurrentRowIndex = hti.Row;
					dataGrid1.Focus();
					frmDataGrid f = (frmDataGrid) PopDataGrid.RefToPopUpForm;
					f.lblBook.Text = dataGrid1[hti.Row, 0] +", "+ dataGrid1[hti.Row, 1];
					PopDataGrid.ShowForm(e.X,e.Y);
				}
			}
		}
		#endregion
	}
}
