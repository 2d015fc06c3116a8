/*
 * A TextBox that drops the context-menu message in its window procedure before the base class sees
 * it, so a right click shows no built-in menu. Every other message goes on to the base TextBox
 * unchanged.
 */
using System.ComponentModel;
using System.Windows.Forms;
//=====================================
namespace Csharp_popupexample
{
	/// <summary>
	/// Derived textbox doesn't  show the standard context menu on right click  
	/// </summary>
	public class TextBoxWithoutStandardPopup : System.Windows.Forms.TextBox
	{
		private System.ComponentModel.Container components = null;

		public TextBoxWithoutStandardPopup()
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
			this.Name = "TextBoxWithoutStandardPopup";
		}
		#endregion
		
		protected override void WndProc(ref Message m)
		{
			// Returning without calling base.WndProc is what stops the menu; the message is never
			// handled at all.
			if( m.Msg == 0x7B ) return; //WM_CONTEXTMENU
			base.WndProc (ref m);
		}
	}
}
