using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
namespace belvinia
{
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class frmHelpPopup : System.Windows.Forms.Form
	{

		//Form overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing && components is not null)
				{
					components.Dispose();
				}
			}
			finally
			{
				base.Dispose(disposing);
			}
		}

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		internal virtual System.Windows.Forms.Label helpTitle
		{
			get
			{
				return _helpTitle;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler withEventsField_Click = Label1_Click;
				if (_helpTitle is not null)
				{
					_helpTitle.Click -= withEventsField_Click;
				}
				_helpTitle = value;
				if (_helpTitle is not null)
				{
					_helpTitle.Click += withEventsField_Click;
				}
			}
		}
		private System.Windows.Forms.Label _helpTitle;

		internal virtual System.Windows.Forms.FlowLayoutPanel Panel1
		{
			get
			{
				return _Panel1;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler withEventsField_Click = Label1_Click;
				if (_Panel1 is not null)
				{
					_Panel1.Click -= withEventsField_Click;
				}
				_Panel1 = value;
				if (_Panel1 is not null)
				{
					_Panel1.Click += withEventsField_Click;
				}
			}
		}
		private System.Windows.Forms.FlowLayoutPanel _Panel1;

		internal virtual System.Windows.Forms.Label helpText
		{
			get
			{
				return _helpText;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler withEventsField_Click = Label1_Click;
				if (_helpText is not null)
				{
					_helpText.Click -= withEventsField_Click;
				}
				_helpText = value;
				if (_helpText is not null)
				{
					_helpText.Click += withEventsField_Click;
				}
			}
		}
		private System.Windows.Forms.Label _helpText;
		private System.Windows.Forms.TableLayoutPanel _TableLayoutPanel1;

		internal virtual System.Windows.Forms.TableLayoutPanel TableLayoutPanel1
		{
			get
			{
				return _TableLayoutPanel1;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_TableLayoutPanel1 = value;
			}
		}
		private System.Windows.Forms.PictureBox _PictureBox4;

		internal virtual System.Windows.Forms.PictureBox PictureBox4
		{
			get
			{
				return _PictureBox4;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_PictureBox4 = value;
			}
		}
		private System.Windows.Forms.PictureBox _PictureBox3;

		internal virtual System.Windows.Forms.PictureBox PictureBox3
		{
			get
			{
				return _PictureBox3;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_PictureBox3 = value;
			}
		}
		private System.Windows.Forms.PictureBox _PictureBox2;

		internal virtual System.Windows.Forms.PictureBox PictureBox2
		{
			get
			{
				return _PictureBox2;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_PictureBox2 = value;
			}
		}
		private System.Windows.Forms.PictureBox _PictureBox7;

		internal virtual System.Windows.Forms.PictureBox PictureBox7
		{
			get
			{
				return _PictureBox7;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_PictureBox7 = value;
			}
		}
		private System.Windows.Forms.PictureBox _PictureBox6;

		internal virtual System.Windows.Forms.PictureBox PictureBox6
		{
			get
			{
				return _PictureBox6;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_PictureBox6 = value;
			}
		}
		private System.Windows.Forms.PictureBox _PictureBox5;

		internal virtual System.Windows.Forms.PictureBox PictureBox5
		{
			get
			{
				return _PictureBox5;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_PictureBox5 = value;
			}
		}
		private System.Windows.Forms.PictureBox _PictureBox8;

		internal virtual System.Windows.Forms.PictureBox PictureBox8
		{
			get
			{
				return _PictureBox8;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_PictureBox8 = value;
			}
		}
		private System.Windows.Forms.PictureBox _PictureBox10;

		internal virtual System.Windows.Forms.PictureBox PictureBox10
		{
			get
			{
				return _PictureBox10;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_PictureBox10 = value;
			}
		}
		private System.Windows.Forms.PictureBox _PictureBox11;

		internal virtual System.Windows.Forms.PictureBox PictureBox11
		{
			get
			{
				return _PictureBox11;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_PictureBox11 = value;
			}
		}
		private System.Windows.Forms.PictureBox _PictureBox1;

		internal virtual System.Windows.Forms.PictureBox PictureBox1
		{
			get
			{
				return _PictureBox1;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_PictureBox1 = value;
			}
		}
		private System.Windows.Forms.PictureBox _PictureBox9;

		internal virtual System.Windows.Forms.PictureBox PictureBox9
		{
			get
			{
				return _PictureBox9;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_PictureBox9 = value;
			}
		}
		private System.Windows.Forms.TableLayoutPanel _TableLayoutPanel2;

		internal virtual System.Windows.Forms.TableLayoutPanel TableLayoutPanel2
		{
			get
			{
				return _TableLayoutPanel2;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_TableLayoutPanel2 = value;
			}
		}

		// NOTE: The following procedure is required by the Windows Form Designer
		// It can be modified using the Windows Form Designer.  
		// Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmHelpPopup));
			helpTitle = new System.Windows.Forms.Label();
			Panel1 = new System.Windows.Forms.FlowLayoutPanel();
			helpText = new System.Windows.Forms.Label();
			TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			TableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
			PictureBox9 = new System.Windows.Forms.PictureBox();
			PictureBox4 = new System.Windows.Forms.PictureBox();
			PictureBox11 = new System.Windows.Forms.PictureBox();
			PictureBox8 = new System.Windows.Forms.PictureBox();
			PictureBox3 = new System.Windows.Forms.PictureBox();
			PictureBox2 = new System.Windows.Forms.PictureBox();
			PictureBox7 = new System.Windows.Forms.PictureBox();
			PictureBox6 = new System.Windows.Forms.PictureBox();
			PictureBox5 = new System.Windows.Forms.PictureBox();
			PictureBox10 = new System.Windows.Forms.PictureBox();
			PictureBox1 = new System.Windows.Forms.PictureBox();
			TableLayoutPanel1.SuspendLayout();
			TableLayoutPanel2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)PictureBox9).BeginInit();
			((System.ComponentModel.ISupportInitialize)PictureBox4).BeginInit();
			((System.ComponentModel.ISupportInitialize)PictureBox11).BeginInit();
			((System.ComponentModel.ISupportInitialize)PictureBox8).BeginInit();
			((System.ComponentModel.ISupportInitialize)PictureBox3).BeginInit();
			((System.ComponentModel.ISupportInitialize)PictureBox2).BeginInit();
			((System.ComponentModel.ISupportInitialize)PictureBox7).BeginInit();
			((System.ComponentModel.ISupportInitialize)PictureBox6).BeginInit();
			((System.ComponentModel.ISupportInitialize)PictureBox5).BeginInit();
			((System.ComponentModel.ISupportInitialize)PictureBox10).BeginInit();
			((System.ComponentModel.ISupportInitialize)PictureBox1).BeginInit();
			this.SuspendLayout();
			// 
			// helpTitle
			// 
			helpTitle.AutoSize = true;
			helpTitle.BackColor = System.Drawing.SystemColors.Window;
			helpTitle.Font = new System.Drawing.Font("Microsoft Sans Serif", 12f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(204));
			helpTitle.ForeColor = System.Drawing.SystemColors.WindowText;
			helpTitle.Location = new System.Drawing.Point(0, 0);
			helpTitle.Margin = new System.Windows.Forms.Padding(0);
			helpTitle.MaximumSize = new System.Drawing.Size(320, 0);
			helpTitle.Name = "helpTitle";
			helpTitle.Size = new System.Drawing.Size(63, 20);
			helpTitle.TabIndex = 0;
			helpTitle.Text = "Label1";
			// 
			// Panel1
			// 
			Panel1.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right);
			Panel1.AutoSize = true;
			Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			Panel1.BackColor = System.Drawing.SystemColors.Window;
			Panel1.Location = new System.Drawing.Point(230, 97);
			Panel1.Margin = new System.Windows.Forms.Padding(0);
			Panel1.MaximumSize = new System.Drawing.Size(340, 480);
			Panel1.Name = "Panel1";
			Panel1.Size = new System.Drawing.Size(0, 0);
			Panel1.TabIndex = 2;
			// 
			// helpText
			// 
			helpText.AutoSize = true;
			helpText.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(204));
			helpText.Location = new System.Drawing.Point(0, 20);
			helpText.Margin = new System.Windows.Forms.Padding(0);
			helpText.MaximumSize = new System.Drawing.Size(320, 0);
			helpText.Name = "helpText";
			helpText.Size = new System.Drawing.Size(49, 16);
			helpText.TabIndex = 1;
			helpText.Text = "Label2";
			// 
			// TableLayoutPanel1
			// 
			TableLayoutPanel1.AutoSize = true;
			TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			TableLayoutPanel1.ColumnCount = 3;
			TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			TableLayoutPanel1.Controls.Add(TableLayoutPanel2, 1, 1);
			TableLayoutPanel1.Controls.Add(PictureBox4, 2, 0);
			TableLayoutPanel1.Controls.Add(PictureBox11, 2, 2);
			TableLayoutPanel1.Controls.Add(PictureBox8, 0, 2);
			TableLayoutPanel1.Controls.Add(PictureBox3, 1, 0);
			TableLayoutPanel1.Controls.Add(PictureBox2, 0, 0);
			TableLayoutPanel1.Controls.Add(PictureBox7, 1, 3);
			TableLayoutPanel1.Controls.Add(PictureBox6, 2, 3);
			TableLayoutPanel1.Controls.Add(PictureBox5, 0, 3);
			TableLayoutPanel1.Controls.Add(PictureBox10, 0, 1);
			TableLayoutPanel1.Controls.Add(PictureBox1, 2, 1);
			TableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
			TableLayoutPanel1.Margin = new System.Windows.Forms.Padding(0);
			TableLayoutPanel1.Name = "TableLayoutPanel1";
			TableLayoutPanel1.RowCount = 4;
			TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			TableLayoutPanel1.Size = new System.Drawing.Size(111, 56);
			TableLayoutPanel1.TabIndex = 3;
			// 
			// TableLayoutPanel2
			// 
			TableLayoutPanel2.AutoSize = true;
			TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			TableLayoutPanel2.BackColor = System.Drawing.SystemColors.Window;
			TableLayoutPanel2.ColumnCount = 2;
			TableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			TableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			TableLayoutPanel2.Controls.Add(helpText, 0, 1);
			TableLayoutPanel2.Controls.Add(helpTitle, 0, 0);
			TableLayoutPanel2.Controls.Add(PictureBox9, 1, 0);
			TableLayoutPanel2.Location = new System.Drawing.Point(22, 10);
			TableLayoutPanel2.Margin = new System.Windows.Forms.Padding(0);
			TableLayoutPanel2.MinimumSize = new System.Drawing.Size(0, 36);
			TableLayoutPanel2.Name = "TableLayoutPanel2";
			TableLayoutPanel2.RowCount = 2;
			TableLayoutPanel1.SetRowSpan(TableLayoutPanel2, 2);
			TableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle());
			TableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle());
			TableLayoutPanel2.Size = new System.Drawing.Size(79, 36);
			TableLayoutPanel2.TabIndex = 4;
			// 
			// PictureBox9
			// 
			PictureBox9.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
			PictureBox9.Image = (System.Drawing.Image)resources.GetObject("PictureBox9.Image");
			PictureBox9.Location = new System.Drawing.Point(63, 0);
			PictureBox9.Margin = new System.Windows.Forms.Padding(0);
			PictureBox9.Name = "PictureBox9";
			TableLayoutPanel2.SetRowSpan(PictureBox9, 2);
			PictureBox9.Size = new System.Drawing.Size(16, 16);
			PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			PictureBox9.TabIndex = 4;
			PictureBox9.TabStop = false;
			// 
			// PictureBox4
			// 
			PictureBox4.Image = (System.Drawing.Image)resources.GetObject("PictureBox4.Image");
			PictureBox4.Location = new System.Drawing.Point(101, 0);
			PictureBox4.Margin = new System.Windows.Forms.Padding(0);
			PictureBox4.Name = "PictureBox4";
			PictureBox4.Size = new System.Drawing.Size(10, 10);
			PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			PictureBox4.TabIndex = 2;
			PictureBox4.TabStop = false;
			// 
			// PictureBox11
			// 
			PictureBox11.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left);
			PictureBox11.BackgroundImage = (System.Drawing.Image)resources.GetObject("PictureBox11.BackgroundImage");
			PictureBox11.Location = new System.Drawing.Point(101, 32);
			PictureBox11.Margin = new System.Windows.Forms.Padding(0);
			PictureBox11.Name = "PictureBox11";
			PictureBox11.Size = new System.Drawing.Size(10, 14);
			PictureBox11.TabIndex = 7;
			PictureBox11.TabStop = false;
			// 
			// PictureBox8
			// 
			PictureBox8.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left);
			PictureBox8.BackgroundImage = (System.Drawing.Image)resources.GetObject("PictureBox8.BackgroundImage");
			PictureBox8.Location = new System.Drawing.Point(0, 32);
			PictureBox8.Margin = new System.Windows.Forms.Padding(0);
			PictureBox8.Name = "PictureBox8";
			PictureBox8.Size = new System.Drawing.Size(22, 14);
			PictureBox8.TabIndex = 6;
			PictureBox8.TabStop = false;
			// 
			// PictureBox3
			// 
			PictureBox3.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right);
			PictureBox3.BackgroundImage = (System.Drawing.Image)resources.GetObject("PictureBox3.BackgroundImage");
			PictureBox3.Location = new System.Drawing.Point(22, 0);
			PictureBox3.Margin = new System.Windows.Forms.Padding(0);
			PictureBox3.Name = "PictureBox3";
			PictureBox3.Size = new System.Drawing.Size(79, 10);
			PictureBox3.TabIndex = 1;
			PictureBox3.TabStop = false;
			// 
			// PictureBox2
			// 
			PictureBox2.Image = (System.Drawing.Image)resources.GetObject("PictureBox2.Image");
			PictureBox2.Location = new System.Drawing.Point(0, 0);
			PictureBox2.Margin = new System.Windows.Forms.Padding(0);
			PictureBox2.Name = "PictureBox2";
			PictureBox2.Size = new System.Drawing.Size(22, 10);
			PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			PictureBox2.TabIndex = 0;
			PictureBox2.TabStop = false;
			// 
			// PictureBox7
			// 
			PictureBox7.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right);
			PictureBox7.BackgroundImage = (System.Drawing.Image)resources.GetObject("PictureBox7.BackgroundImage");
			PictureBox7.Location = new System.Drawing.Point(22, 46);
			PictureBox7.Margin = new System.Windows.Forms.Padding(0);
			PictureBox7.Name = "PictureBox7";
			PictureBox7.Size = new System.Drawing.Size(79, 10);
			PictureBox7.TabIndex = 5;
			PictureBox7.TabStop = false;
			// 
			// PictureBox6
			// 
			PictureBox6.Image = (System.Drawing.Image)resources.GetObject("PictureBox6.Image");
			PictureBox6.Location = new System.Drawing.Point(101, 46);
			PictureBox6.Margin = new System.Windows.Forms.Padding(0);
			PictureBox6.Name = "PictureBox6";
			PictureBox6.Size = new System.Drawing.Size(10, 10);
			PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			PictureBox6.TabIndex = 4;
			PictureBox6.TabStop = false;
			// 
			// PictureBox5
			// 
			PictureBox5.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
			PictureBox5.Image = (System.Drawing.Image)resources.GetObject("PictureBox5.Image");
			PictureBox5.Location = new System.Drawing.Point(0, 46);
			PictureBox5.Margin = new System.Windows.Forms.Padding(0);
			PictureBox5.Name = "PictureBox5";
			PictureBox5.Size = new System.Drawing.Size(22, 10);
			PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			PictureBox5.TabIndex = 3;
			PictureBox5.TabStop = false;
			// 
			// PictureBox10
			// 
			PictureBox10.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left);
			PictureBox10.Image = (System.Drawing.Image)resources.GetObject("PictureBox10.Image");
			PictureBox10.Location = new System.Drawing.Point(0, 10);
			PictureBox10.Margin = new System.Windows.Forms.Padding(0);
			PictureBox10.Name = "PictureBox10";
			PictureBox10.Size = new System.Drawing.Size(22, 22);
			PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			PictureBox10.TabIndex = 0;
			PictureBox10.TabStop = false;
			// 
			// PictureBox1
			// 
			PictureBox1.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left);
			PictureBox1.BackgroundImage = (System.Drawing.Image)resources.GetObject("PictureBox1.BackgroundImage");
			PictureBox1.Image = (System.Drawing.Image)resources.GetObject("PictureBox1.Image");
			PictureBox1.Location = new System.Drawing.Point(101, 10);
			PictureBox1.Margin = new System.Windows.Forms.Padding(0);
			PictureBox1.Name = "PictureBox1";
			PictureBox1.Size = new System.Drawing.Size(10, 22);
			PictureBox1.TabIndex = 7;
			PictureBox1.TabStop = false;
			// 
			// frmHelpPopup
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(96f, 96f);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
			this.AutoSize = true;
			this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.BackColor = System.Drawing.SystemColors.Control;
			this.ClientSize = new System.Drawing.Size(114, 60);
			this.ControlBox = false;
			this.Controls.Add(Panel1);
			this.Controls.Add(TableLayoutPanel1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmHelpPopup";
			this.ShowIcon = false;
			this.ShowInTaskbar = false;
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
			this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
			this.TransparencyKey = System.Drawing.SystemColors.Control;
			TableLayoutPanel1.ResumeLayout(false);
			TableLayoutPanel1.PerformLayout();
			TableLayoutPanel2.ResumeLayout(false);
			TableLayoutPanel2.PerformLayout();
			((System.ComponentModel.ISupportInitialize)PictureBox9).EndInit();
			((System.ComponentModel.ISupportInitialize)PictureBox4).EndInit();
			((System.ComponentModel.ISupportInitialize)PictureBox11).EndInit();
			((System.ComponentModel.ISupportInitialize)PictureBox8).EndInit();
			((System.ComponentModel.ISupportInitialize)PictureBox3).EndInit();
			((System.ComponentModel.ISupportInitialize)PictureBox2).EndInit();
			((System.ComponentModel.ISupportInitialize)PictureBox7).EndInit();
			((System.ComponentModel.ISupportInitialize)PictureBox6).EndInit();
			((System.ComponentModel.ISupportInitialize)PictureBox5).EndInit();
			((System.ComponentModel.ISupportInitialize)PictureBox10).EndInit();
			((System.ComponentModel.ISupportInitialize)PictureBox1).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
