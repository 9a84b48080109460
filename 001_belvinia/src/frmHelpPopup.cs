/*
 * Shows a borderless popup clipped to a rounded box with a left-pointing arrow and closes it by
 * disposing. Load shapes the region from TableLayoutPanel1's display rectangle and keeps the table
 * inside the screen's working area. Callers are expected to set the label text and Location before
 * the form loads. Losing focus, a mouse-down, or a click on either label or Panel1 disposes the
 * form.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace belvinia
{
	public partial class frmHelpPopup : Form
	{
		private const int CS_DROPSHADOW = 0x20000;
		public frmHelpPopup() : base()
		{
			MouseDown += frmHelpPopup_MouseDown;
			Load += frmHelpPopup_Load;
			LostFocus += frmHelpPopup_LostFocus;
			//This call is required by the Windows Form Designer.
			InitializeComponent();
		}

		/// <summary>
		/// Adds a drop shadow to the borderless form window.
		/// </summary>
		protected override CreateParams CreateParams
		{
			// Windows reads CreateParams when it creates the handle, so the shadow style is fixed
			// at creation on OS major version 5 or higher.
			get
			{
				// check if we are running XP or greater
				if (Environment.OSVersion.Version.Major >= 5)
				{
					var cp = base.CreateParams;
					cp.ClassStyle |= CS_DROPSHADOW;
					return cp;
				}
				else
				{
					return base.CreateParams;
				}
			}
		}

		private void frmHelpPopup_Load(object sender, EventArgs e)
		{
			if (helpTitle.Text.Length == 0)
				// if no help title, don't show it
				helpTitle.Visible = false;

			ResizeRedraw = true;
			AllowTransparency = true;
			// Pixels drawn in BackColor become see-through.
			TransparencyKey = BackColor;


			Rectangle cell;
			cell = TableLayoutPanel1.DisplayRectangle;
			System.Drawing.Drawing2D.GraphicsPath RectGraphicsPath;
			RectGraphicsPath = new System.Drawing.Drawing2D.GraphicsPath();
			int W = cell.Width;
			int H = cell.Height;
			// With the designer size of 111 by 56, the right arcs sit at x 91, and the body starts
			// 11 pixels in, so the arrow tip reaches x 0 near y 20.
			int R = 20;
			// make an arrow pointing to the left
			RectGraphicsPath.AddArc(W - R, 0, R, R, 270, 90);
			RectGraphicsPath.AddArc(W - R, H - R, R, R, 0, 90);
			RectGraphicsPath.AddArc(0 + 11, H - R, R, R, 90, 90);
			RectGraphicsPath.AddLine(11, 31, 0, 21);
			RectGraphicsPath.AddLine(0, 20, 11, 11);
			RectGraphicsPath.AddArc(0 + 11, 0, R, R, 180, 90);

			Region = new Region(RectGraphicsPath);

			var rect = Screen.GetWorkingArea(Location);
			// For example, a right edge of 1920, X of 1850 and width 111 moves Left to 1809.
			if (Location.X + TableLayoutPanel1.Width > rect.Right)
			{
				Left = rect.Right - TableLayoutPanel1.Width;
			}

			if (Location.Y + TableLayoutPanel1.Height > rect.Bottom)
			{
				Top = rect.Bottom - TableLayoutPanel1.Height;
			}

			// Capturing the mouse sends clicks outside the form to MouseDown, which closes it.
			Capture = true;
		}

		private Region RoundedRectangleRegion(Rectangle rect, int radius)
		{
			var path = new System.Drawing.Drawing2D.GraphicsPath();
			// Each corner arc uses a box of twice the radius.
			path.AddArc(rect.Left, rect.Top, radius * 2, radius * 2, 180, 90);
			path.AddArc(rect.Right - radius * 2, rect.Top, radius * 2, radius * 2, 270, 90);
			path.AddArc(rect.Right - radius * 2, rect.Bottom - radius * 2, radius * 2, radius * 2, 0, 90);
			path.AddArc(rect.Left, rect.Bottom - radius * 2, radius * 2, radius * 2, 90, 90);
			return new Region(path);
		}

		private void frmHelpPopup_LostFocus(object sender, EventArgs e)
		{
			Dispose();
		}

		private void frmHelpPopup_MouseDown(object sender, MouseEventArgs e)
		{
			Dispose();
		}

		private void Label1_Click(object sender, EventArgs e)
		{
			Dispose();
		}
	}
}
