/*
 * A tree popup of commands. Nodes tagged "R" are group headers and can't be chosen. Selection
 * follows the mouse. A left-button release on an untagged node disables the form, notifies the
 * parent PopUp and hides it. Expanding or collapsing sets SupressDataExch, so the mouse-up that
 * ends that action is consumed instead of counting as a choice.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
//=================================
using AlterS;
//=================================
namespace Csharp_popupexample
{
	/// <summary>
	/// PopUp TreeView style 
	/// </summary>
	public class frmTVW : System.Windows.Forms.Form
	{
		//Specify the current PopUp 'Parent' for this PopUp Form
		public PopUp ParentPopUp;
		/// <summary>
		/// Set true before an expand or collapse. The next MouseUp clears it and does nothing else.
		/// </summary>
		public bool SupressDataExch;

		#region		[ Designer-Generated Code Declarations ]

		internal System.Windows.Forms.TreeView tvw;

		#endregion

		private System.ComponentModel.Container components = null;

		public frmTVW()
		{
			InitializeComponent();
			// The tree is built in the constructor, so nodes exist before Load attaches the event
			// handlers.
			InitParams();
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
			this.tvw = new System.Windows.Forms.TreeView();
			this.SuspendLayout();
			// 
			// tvw
			// 
			this.tvw.BackColor = System.Drawing.Color.FloralWhite;
			this.tvw.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.tvw.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tvw.ForeColor = System.Drawing.SystemColors.WindowText;
			this.tvw.ImageIndex = -1;
			this.tvw.Location = new System.Drawing.Point(1, 1);
			this.tvw.Name = "tvw";
			this.tvw.SelectedImageIndex = -1;
			this.tvw.Size = new System.Drawing.Size(216, 166);
			this.tvw.TabIndex = 1;
			// 
			// frmTVW
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.BackColor = System.Drawing.SystemColors.Desktop;
			this.ClientSize = new System.Drawing.Size(218, 168);
			this.ControlBox = false;
			this.Controls.Add(this.tvw);
			this.DockPadding.All = 1;
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Name = "frmTVW";
			this.ShowInTaskbar = false;
			this.Load += new System.EventHandler(this.frmTVW_Load);
			this.ResumeLayout(false);

		}
		#endregion

		private void InitParams()
		{
			//method to fill TreeView:)

			tvw.Nodes.Clear();
			//first!!!
			TreeNode node1  = tvw.Nodes.Add("Commands");
			node1.Tag = "R";	//unselectable node - sub item node for tag "R"
			// Children are added through SelectedNode, so each batch lands under the node just
			// selected. node2 is created under node1, which puts Command6–Command11 one level
			// deeper.
			tvw.SelectedNode = node1;
			tvw.SelectedNode.Nodes.Add("Command1");
			tvw.SelectedNode.Nodes.Add("Command2");
			tvw.SelectedNode.Nodes.Add("Command3");
			tvw.SelectedNode.Nodes.Add("Command4");
			tvw.SelectedNode.Nodes.Add("Command5");

			//second!!!
			TreeNode node2  = tvw.SelectedNode.Nodes.Add("Another commands...");
			node2.Tag = "R";	//unselectable node - sub item node for tag "R"
			tvw.SelectedNode = node2;
			tvw.SelectedNode.Nodes.Add("Command6");
			tvw.SelectedNode.Nodes.Add("Command7");
			tvw.SelectedNode.Nodes.Add("Command8");
			tvw.SelectedNode.Nodes.Add("Command9");
			tvw.SelectedNode.Nodes.Add("Command10");
			tvw.SelectedNode.Nodes.Add("Command11");

			//restore value for tvw
			node1.EnsureVisible();
			// After building, the selection returns to the root node.
			tvw.SelectedNode = node1;
			tvw.BorderStyle = BorderStyle.None;
		}

		private void frmTVW_Load(object sender, System.EventArgs e)
		{
			//add event handlers
			tvw.BeforeCollapse += new TreeViewCancelEventHandler(this.tvw_BeforeCollapse);
			tvw.BeforeExpand += new TreeViewCancelEventHandler(this.tvw_BeforeExpand);
			tvw.MouseMove += new MouseEventHandler(this.tvw_MouseMove);
			tvw.MouseUp += new MouseEventHandler(this.tvw_MouseUp);	
		}

		#region	[ Control's events ]

		private void tvw_BeforeCollapse(object sender, System.Windows.Forms.TreeViewCancelEventArgs e)
		{
			//to prevent PopUp hiding during collapsing node
			SupressDataExch = true;
		}

		private void tvw_BeforeExpand(object sender, TreeViewCancelEventArgs e)
		{
			//to prevent PopUp hiding during expanding node
			SupressDataExch = true;
		}

		private void tvw_MouseMove(object sender, MouseEventArgs e)
		{
			//select the node the mouse is over
			TreeNode NodeUnderMouse = tvw.GetNodeAt(e.X, e.Y);
			if(NodeUnderMouse != null ) tvw.SelectedNode = NodeUnderMouse;
		}

		private void tvw_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			//'TreeView' don't use 'Click' -> use 'MouseUp' instead of it.
			if( SupressDataExch )
				SupressDataExch = false;
			else
			{
				TreeNode ClickedNode = tvw.GetNodeAt(e.X, e.Y);
				if(ClickedNode == null) return;
				// A non-null Tag marks a group header ("R"); only leaf nodes, whose Tag is null,
				// are chosen.
				if(ClickedNode.Tag != null) return;
				if(MouseButtons.Left == e.Button)
				{
					if(ParentPopUp != null ) 
					{
						// The form is disabled before notifying, so it takes no further mouse
						// input while the parent handles the choice and hides it.
						Enabled = false;					//disable tree view
						ParentPopUp.RaiseEventNotify();		//to data exchange			
						ParentPopUp.HidePopUpForm();		//to hide
					}
				}
			}
		}
		#endregion
	}
}
