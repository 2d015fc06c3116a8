/*
 * A popup form with two tabs that sends choices back to its owning PopUp. On Insert, the up-down
 * picks one of five embedded GIFs, and clicking the picture sets DataExchangeMode to 1, notifies
 * the parent and hides the popup. On Resize, each radio button carries a scale factor in its Tag;
 * checking one sets NewScale and DataExchangeMode to 2, then notifies the parent without hiding.
 * The owner reads DataExchangeMode and NewScale after RaiseEventNotify. InitParams trims the tabs
 * the popup offers.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Reflection;
using System.IO;
//=====================================
using AlterS;
//=====================================
namespace Csharp_popupexample
{
	public class frmPic : System.Windows.Forms.Form
	{
		//Specify the current PopUp 'Parent' for this PopUp Form
		public PopUp ParentPopUp;
		//Mode for data exchange
		public int DataExchangeMode;
		//New scale value
		public float NewScale;

		#region		[ Designer-Generated Code Declarations ]

		internal System.Windows.Forms.ImageList ImageList1;
		internal System.Windows.Forms.TabControl TabControl1;
		internal System.Windows.Forms.TabPage TabPage1;
		internal System.Windows.Forms.GroupBox gb1;		
		internal System.Windows.Forms.Label Label1;
		internal System.Windows.Forms.PictureBox pic;
		internal System.Windows.Forms.NumericUpDown NumericUpDown1;
		internal System.Windows.Forms.Label Label2;
		internal System.Windows.Forms.TabPage TabPage2;
		internal System.Windows.Forms.GroupBox gb2;
		internal System.Windows.Forms.PictureBox picToResize;
		internal System.Windows.Forms.RadioButton RadioButton5;
		internal System.Windows.Forms.RadioButton RadioButton4;
		internal System.Windows.Forms.RadioButton RadioButton3;
		internal System.Windows.Forms.RadioButton RadioButton2;
		internal System.Windows.Forms.RadioButton RadioButton1;

		#endregion

		private System.ComponentModel.IContainer components;

		public frmPic()
		{
			InitializeComponent();
		}

		#region		[ Windows Form Designer generated code ]

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if( components != null ) components.Dispose();
			}
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmPic));
			this.ImageList1 = new System.Windows.Forms.ImageList(components);
			this.TabControl1 = new System.Windows.Forms.TabControl();
			this.TabPage1 = new System.Windows.Forms.TabPage();
			this.gb1 = new System.Windows.Forms.GroupBox();
			this.Label1 = new System.Windows.Forms.Label();
			this.pic = new System.Windows.Forms.PictureBox();
			this.NumericUpDown1 = new System.Windows.Forms.NumericUpDown();
			this.Label2 = new System.Windows.Forms.Label();
			this.TabPage2 = new System.Windows.Forms.TabPage();
			this.gb2 = new System.Windows.Forms.GroupBox();
			this.picToResize = new System.Windows.Forms.PictureBox();
			this.RadioButton5 = new System.Windows.Forms.RadioButton();
			this.RadioButton4 = new System.Windows.Forms.RadioButton();
			this.RadioButton3 = new System.Windows.Forms.RadioButton();
			this.RadioButton2 = new System.Windows.Forms.RadioButton();
			this.RadioButton1 = new System.Windows.Forms.RadioButton();
			this.TabControl1.SuspendLayout();
			this.TabPage1.SuspendLayout();
			this.gb1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.NumericUpDown1)).BeginInit();
			this.TabPage2.SuspendLayout();
			this.gb2.SuspendLayout();
			this.SuspendLayout();
			// 
			// ImageList1
			// 
			this.ImageList1.ImageSize = new System.Drawing.Size(16, 16);
			this.ImageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageList1.ImageStream")));
			this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// TabControl1
			// 
			this.TabControl1.Controls.Add(this.TabPage1);
			this.TabControl1.Controls.Add(this.TabPage2);
			this.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.TabControl1.ImageList = this.ImageList1;
			this.TabControl1.Location = new System.Drawing.Point(-2, 0);
			this.TabControl1.Name = "TabControl1";
			this.TabControl1.SelectedIndex = 0;
			this.TabControl1.Size = new System.Drawing.Size(232, 156);
			this.TabControl1.TabIndex = 1;
			// 
			// TabPage1
			// 
			this.TabPage1.Controls.Add(this.gb1);
			this.TabPage1.Location = new System.Drawing.Point(4, 23);
			this.TabPage1.Name = "TabPage1";
			this.TabPage1.Size = new System.Drawing.Size(224, 129);
			this.TabPage1.TabIndex = 0;
			this.TabPage1.Text = "Insert";
			// 
			// gb1
			// 
			this.gb1.Controls.Add(this.Label1);
			this.gb1.Controls.Add(this.pic);
			this.gb1.Controls.Add(this.NumericUpDown1);
			this.gb1.Controls.Add(this.Label2);
			this.gb1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.gb1.Location = new System.Drawing.Point(0, 0);
			this.gb1.Name = "gb1";
			this.gb1.Size = new System.Drawing.Size(224, 129);
			this.gb1.TabIndex = 4;
			this.gb1.TabStop = false;
			// 
			// Label1
			// 
			this.Label1.Location = new System.Drawing.Point(5, 12);
			this.Label1.Name = "Label1";
			this.Label1.Size = new System.Drawing.Size(172, 20);
			this.Label1.TabIndex = 0;
			this.Label1.Text = "Click picture to insert";
			// 
			// pic
			// 
			this.pic.Location = new System.Drawing.Point(4, 32);
			this.pic.Name = "pic";
			this.pic.Size = new System.Drawing.Size(193, 54);
			this.pic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.pic.TabIndex = 1;
			this.pic.TabStop = false;
			// 
			// NumericUpDown1
			// 
			this.NumericUpDown1.Location = new System.Drawing.Point(176, 98);
			this.NumericUpDown1.Maximum = new System.Decimal(new int[] {
																		   5,
																		   0,
																		   0,
																		   0});
			this.NumericUpDown1.Minimum = new System.Decimal(new int[] {
																		   1,
																		   0,
																		   0,
																		   0});
			this.NumericUpDown1.Name = "NumericUpDown1";
			this.NumericUpDown1.Size = new System.Drawing.Size(36, 20);
			this.NumericUpDown1.TabIndex = 2;
			this.NumericUpDown1.Value = new System.Decimal(new int[] {
																		  1,
																		  0,
																		  0,
																		  0});
			// 
			// Label2
			// 
			this.Label2.Location = new System.Drawing.Point(100, 98);
			this.Label2.Name = "Label2";
			this.Label2.Size = new System.Drawing.Size(74, 18);
			this.Label2.TabIndex = 3;
			this.Label2.Text = "Picture #";
			this.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// TabPage2
			// 
			this.TabPage2.Controls.Add(this.gb2);
			this.TabPage2.Location = new System.Drawing.Point(4, 23);
			this.TabPage2.Name = "TabPage2";
			this.TabPage2.Size = new System.Drawing.Size(224, 129);
			this.TabPage2.TabIndex = 1;
			this.TabPage2.Text = "Resize";
			this.TabPage2.Visible = false;
			// 
			// gb2
			// 
			this.gb2.Controls.Add(this.picToResize);
			this.gb2.Controls.Add(this.RadioButton5);
			this.gb2.Controls.Add(this.RadioButton4);
			this.gb2.Controls.Add(this.RadioButton3);
			this.gb2.Controls.Add(this.RadioButton2);
			this.gb2.Controls.Add(this.RadioButton1);
			this.gb2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.gb2.Location = new System.Drawing.Point(0, 0);
			this.gb2.Name = "gb2";
			this.gb2.Size = new System.Drawing.Size(224, 129);
			this.gb2.TabIndex = 0;
			this.gb2.TabStop = false;
			// 
			// picToResize
			// 
			this.picToResize.Location = new System.Drawing.Point(90, 94);
			this.picToResize.Name = "picToResize";
			this.picToResize.Size = new System.Drawing.Size(108, 24);
			this.picToResize.TabIndex = 5;
			this.picToResize.TabStop = false;
			this.picToResize.Visible = false;
			// 
			// RadioButton5
			// 
			this.RadioButton5.Location = new System.Drawing.Point(90, 56);
			this.RadioButton5.Name = "RadioButton5";
			this.RadioButton5.Size = new System.Drawing.Size(52, 24);
			this.RadioButton5.TabIndex = 4;
			this.RadioButton5.Text = "x 3.0";
			// 
			// RadioButton4
			// 
			this.RadioButton4.Location = new System.Drawing.Point(90, 24);
			this.RadioButton4.Name = "RadioButton4";
			this.RadioButton4.Size = new System.Drawing.Size(52, 24);
			this.RadioButton4.TabIndex = 3;
			this.RadioButton4.Text = "x 2.0";
			// 
			// RadioButton3
			// 
			this.RadioButton3.Location = new System.Drawing.Point(14, 90);
			this.RadioButton3.Name = "RadioButton3";
			this.RadioButton3.Size = new System.Drawing.Size(52, 24);
			this.RadioButton3.TabIndex = 2;
			this.RadioButton3.Text = "x 1.5";
			// 
			// RadioButton2
			// 
			this.RadioButton2.Location = new System.Drawing.Point(14, 56);
			this.RadioButton2.Name = "RadioButton2";
			this.RadioButton2.Size = new System.Drawing.Size(52, 24);
			this.RadioButton2.TabIndex = 1;
			this.RadioButton2.Text = "x 1.0";
			// 
			// RadioButton1
			// 
			this.RadioButton1.Location = new System.Drawing.Point(14, 24);
			this.RadioButton1.Name = "RadioButton1";
			this.RadioButton1.Size = new System.Drawing.Size(52, 24);
			this.RadioButton1.TabIndex = 0;
			this.RadioButton1.Tag = "";
			this.RadioButton1.Text = "x 0.7";
			// 
			// frmPic
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(228, 154);
			this.ControlBox = false;
			this.Controls.Add(this.TabControl1);
			this.DockPadding.Bottom = -2;
			this.DockPadding.Left = -2;
			this.DockPadding.Right = -2;
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
			this.Name = "frmPic";
			this.ShowInTaskbar = false;
			this.Text = "...";
			this.Load += new System.EventHandler(this.frmPic_Load);
			this.TabControl1.ResumeLayout(false);
			this.TabPage1.ResumeLayout(false);
			this.gb1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.NumericUpDown1)).EndInit();
			this.TabPage2.ResumeLayout(false);
			this.gb2.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		private void frmPic_Load(object sender, System.EventArgs e)
		{
			//Clear caption text
			this.Text = " ";
			// The designer leaves RadioButton1.Tag as an empty string. These numbers are set
			// before the CheckedChanged handlers are attached, so the handler always finds a scale
			// it can parse.
			RadioButton1.Tag = 0.7;
			RadioButton2.Tag = 1.0;
			RadioButton3.Tag = 1.5;
			RadioButton4.Tag = 2.0;
			RadioButton5.Tag = 3.0;
			//add events handlers
			this.NumericUpDown1.ValueChanged += new EventHandler(this.NumericUpDown1_ValueChanged);
			this.pic.Click += new EventHandler(this.pic_Click);
			this.RadioButton1.CheckedChanged += new EventHandler(this.RadioButton_CheckedChanged);
			this.RadioButton2.CheckedChanged += new EventHandler(this.RadioButton_CheckedChanged);
			this.RadioButton3.CheckedChanged += new EventHandler(this.RadioButton_CheckedChanged);
			this.RadioButton4.CheckedChanged += new EventHandler(this.RadioButton_CheckedChanged);
			this.RadioButton5.CheckedChanged += new EventHandler(this.RadioButton_CheckedChanged);
			//Load picture from embedded resource
			NumericUpDown1_ValueChanged(null, null);
		}
		#region	[ pictures ]
		private void NumericUpDown1_ValueChanged(object sender, System.EventArgs e)
		{
			try
			{
				System.Reflection.Assembly a = Assembly.GetExecutingAssembly();
				// The resource index is the up-down value minus one. Value 1 gives
				// "DemoPopUpCsharp.Pics.0.GIF" and value 5 gives "...4.GIF". If the resource is
				// missing, the stream is null and the image load throws into the catch.
				Stream imgStream = a.GetManifestResourceStream("DemoPopUpCsharp.Pics." + ((int)NumericUpDown1.Value -1) + ".GIF");
				pic.Image= System.Drawing.Image.FromStream(imgStream);
			}
			catch(Exception ex)
			{
				// On failure, a warning names the resource, and pic keeps whatever image it had
				// before.
				MessageBox.Show( this, "Failed to load pictures. DemoPopUpCsharp.Pics." + ((int)NumericUpDown1.Value -1) + ".GIF \n " + ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning );
			}
		}
		#endregion

		#region	[ public method ]
		/// <summary>
		/// Removes every tab whose index is greater than Mode, always taking the last page. The
		/// page count is captured before the loop. Example with two pages: Mode 0 removes Resize at
		/// i=1 and leaves Insert; Mode 1 or more keeps both pages.
		/// </summary>
		public void InitParams( int Mode )
		{
			//show Tab corresponds Mode
			int j  = TabControl1.TabPages.Count - 1;
			for(int i=0; i<=j;i++)
				if(i > Mode) TabControl1.TabPages.RemoveAt(TabControl1.TabPages.Count -1);
		}
		#endregion

		private void pic_Click(object sender, System.EventArgs e)
		{
			if( ParentPopUp != null )
			{
				try
				{
					// If RadioButton2 was not already checked, this fires
					// RadioButton_CheckedChanged. That sets NewScale to 1 and sends a mode-2
					// notification before the mode-1 one below.
					this.RadioButton2.Checked = true;
					// DataExchangeMode is set before RaiseEventNotify so the parent's handler
					// reads the right mode.
					DataExchangeMode = 1;
					ParentPopUp.RaiseEventNotify();		//to data exchange			
					ParentPopUp.HidePopUpForm();		//to hide
				}
				catch{
				}
			}
		}

		private void RadioButton_CheckedChanged(object sender, System.EventArgs e)
		{
			// CheckedChanged fires for the button losing its check as well as the one gaining it;
			// only the one gaining it is used, so this runs once per change.
			if(!((RadioButton)sender).Checked) return;
			// Tag holds the double set in Load. It goes through ToString and back to float, so for
			// example 1.5 gives NewScale 1.5f.
			NewScale = Convert.ToSingle(((RadioButton)sender).Tag.ToString());			
			if( ParentPopUp != null )
			{
				// Unlike an Insert click, a scale change leaves the popup open.
				DataExchangeMode = 2;
				ParentPopUp.RaiseEventNotify();		//to data exchange			
			}
		}

		/// <summary>
		/// Hides the popup without setting a mode or notifying the parent.
		/// </summary>
		private void Button1_Click(object sender, System.EventArgs e)
		{
			if( ParentPopUp != null )
				ParentPopUp.HidePopUpForm();		//to hide
		}

	}
}
