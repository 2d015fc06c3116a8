/*
 * A popup list of user names grouped by location prefix. A toolbar of five buttons acts as a
 * single-choice switch: pushing one refills the list with 25 names built from that button's
 * prefix. Hovering selects the item under the cursor. A click copies its text into SpecifiedUser,
 * calls RaiseEventNotify so the owner can read it, then hides the popup.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
//====================
using AlterS;
//====================
namespace Csharp_popupexample
{
	/// <summary>
	/// PopUp user list
	/// </summary>
	public class frmTB : System.Windows.Forms.Form
	{
		/// <summary>
		/// Position in this array matches toolbar ImageIndex, while FillList takes a 1-based index.
		/// FillList(1) therefore yields "US_user1" through "US_user25".
		/// </summary>
		private string[]arrPref = new string[5] {"US_", "UK_", "CAN_", "GR_", "RUS_"};
		//Specify the current PopUp 'Parent' for this PopUp Form
		public PopUp ParentPopUp;
		//Value for required field [SpecifiedUser]
		public string SpecifiedUser;

		#region		[ Designer-Generated Code Declarations ]
		internal System.Windows.Forms.ImageList ImageList1;
		internal System.Windows.Forms.ToolBar ToolBar1;
		internal System.Windows.Forms.ToolBarButton ToolBarButton1;
		internal System.Windows.Forms.ListView ListView1;
		#endregion

		private System.ComponentModel.IContainer components;

		public frmTB()
		{
			InitializeComponent();
		}
		#region		[ Windows Form Designer generated code ]
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmTB));
			this.ImageList1 = new System.Windows.Forms.ImageList(components);
			this.ToolBar1 = new System.Windows.Forms.ToolBar();
			this.ToolBarButton1 = new System.Windows.Forms.ToolBarButton();
			this.ListView1 = new System.Windows.Forms.ListView();
			this.SuspendLayout();
			// 
			// ImageList1
			// 
			this.ImageList1.ImageSize = new System.Drawing.Size(16, 16);
			this.ImageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageList1.ImageStream")));
			this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// ToolBar1
			// 
			this.ToolBar1.AutoSize = false;
			this.ToolBar1.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
																						 this.ToolBarButton1});
			this.ToolBar1.ButtonSize = new System.Drawing.Size(16, 16);
			this.ToolBar1.DropDownArrows = true;
			this.ToolBar1.ImageList = this.ImageList1;
			this.ToolBar1.Location = new System.Drawing.Point(0, 0);
			this.ToolBar1.Name = "ToolBar1";
			this.ToolBar1.ShowToolTips = true;
			this.ToolBar1.Size = new System.Drawing.Size(208, 28);
			this.ToolBar1.TabIndex = 1;
			this.ToolBar1.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.ToolBar1_ButtonClick);
			// 
			// ToolBarButton1
			// 
			this.ToolBarButton1.ImageIndex = 4;
			this.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton;
			// 
			// ListView1
			// 
			this.ListView1.BackColor = System.Drawing.SystemColors.Window;
			this.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.ListView1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ListView1.LabelWrap = false;
			this.ListView1.Location = new System.Drawing.Point(0, 28);
			this.ListView1.MultiSelect = false;
			this.ListView1.Name = "ListView1";
			this.ListView1.Size = new System.Drawing.Size(208, 152);
			this.ListView1.TabIndex = 2;
			// 
			// frmTB
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(208, 180);
			this.ControlBox = false;
			this.Controls.Add(this.ListView1);
			this.Controls.Add(this.ToolBar1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
			this.Name = "frmTB";
			this.ShowInTaskbar = false;
			this.Text = " Choose location and add user";
			this.Load += new System.EventHandler(this.frmTB_Load);
			this.ResumeLayout(false);

		}
		#endregion

		private void frmTB_Load(object sender, System.EventArgs e)
		{
			FillList(1);
			//configuration of an icon bar
			ToolBar1.ImageList = ImageList1;
			// Replaces the designer's single button with five buttons whose ImageIndex 0–4 follows
			// arrPref order. The first is pushed to match the FillList(1) call above.
			ToolBar1.Buttons.Clear();
			for (int i=1; i<=5; i++)
			{
				ToolBarButton btn = new ToolBarButton();
				btn.ImageIndex = i - 1;
				ToolBar1.Buttons.Add(btn);
			}
			ToolBar1.Buttons[0].Pushed = true;
			ListView1.View = View.List;
			//add event handlers
			ListView1.Click += new EventHandler(this.ListView1_Click);
			ListView1.MouseMove += new MouseEventHandler(this.ListView1_MouseMove);
		}

		#region	[ Control's events ]
		private void FillList(int index)
		{
			//fill  the content of a description of users in ListView
			ListView1.Clear();
			for (int i=1; i<=25; i++)
				ListView1.Items.Add( arrPref[index-1] + "user" + i.ToString() );
		}

		private void ToolBar1_ButtonClick(object sender, System.Windows.Forms.ToolBarButtonClickEventArgs e)
		{
			// A click on the already-pushed button changes nothing. Otherwise the loop pushes the
			// clicked button, refills the list from its prefix and releases the rest, leaving only
			// one pushed.
			if( e.Button.Pushed ) return;
			foreach( ToolBarButton btn in ToolBar1.Buttons )
			{
				if( btn.ImageIndex == e.Button.ImageIndex )
				{
					btn.Pushed = true;
					// Adds one to turn the 0-based ImageIndex back into FillList's 1-based index.
					FillList(btn.ImageIndex + 1);		
				} 
				else
				{
					if( btn.Pushed )
						btn.Pushed = false;
				}
			}		
		}

		private void ListView1_Click(object sender, System.EventArgs e)
		{
			try
			{
				if( ParentPopUp != null )
				{
					// MouseMove has already selected the hovered item, so SelectedItems[0] is the
					// one under the cursor. If nothing is selected, the indexer throws and the
					// catch skips both the notify and the hide.
					SpecifiedUser = ListView1.SelectedItems[0].Text;
					ParentPopUp.RaiseEventNotify();		//to data exchange			
					ParentPopUp.HidePopUpForm();		//to hide
				}
			}
			catch{
			}
		}

		private void ListView1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			try
			{
				//select the item under the mouse cursor
				ListViewItem item = ListView1.GetItemAt(e.X, e.Y);
				if( item != null)
				{
					// Selection follows the mouse, and with MultiSelect off only one item is ever
					// selected.
					item.Selected = true;
					item.Focused = true;
				}
			}
			catch{
			}
		}
		#endregion
	}
}
