using System;
using System.Windows.Forms;

namespace WindowsApplication1
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class frmUninstall : global::System.Windows.Forms.Form
    {

        // Форма переопределяет dispose для очистки списка компонентов.
        [global::System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Является обязательной для конструктора форм Windows Forms
        private System.ComponentModel.IContainer components;

        // Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
        // Для ее изменения используйте конструктор форм Windows Form.  
        // Не изменяйте ее в редакторе исходного кода.
        [global::System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            Label1 = new Label();
            CheckBox1 = new CheckBox();
            CheckBox2 = new CheckBox();
            CheckBox3 = new CheckBox();
            Button1 = new Button();
            CheckBox4 = new CheckBox();
            SuspendLayout();
            // 
            // Label1
            // 
            Label1.AutoSize = true;
            Label1.Location = new System.Drawing.Point(13, 13);
            Label1.Name = "Label1";
            Label1.Size = new System.Drawing.Size(195, 13);
            Label1.TabIndex = 0;
            Label1.Text = "Удалить пользовательские данные?";
            // 
            // CheckBox1
            // 
            CheckBox1.AutoSize = true;
            CheckBox1.Checked = true;
            CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked;
            CheckBox1.Location = new System.Drawing.Point(37, 61);
            CheckBox1.Name = "CheckBox1";
            CheckBox1.Size = new System.Drawing.Size(69, 17);
            CheckBox1.TabIndex = 1;
            CheckBox1.Text = "Словари";
            CheckBox1.UseVisualStyleBackColor = true;
            // 
            // CheckBox2
            // 
            CheckBox2.AutoSize = true;
            CheckBox2.Checked = true;
            CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked;
            CheckBox2.Location = new System.Drawing.Point(37, 84);
            CheckBox2.Name = "CheckBox2";
            CheckBox2.Size = new System.Drawing.Size(71, 17);
            CheckBox2.TabIndex = 2;
            CheckBox2.Text = "Проекты";
            CheckBox2.UseVisualStyleBackColor = true;
            // 
            // CheckBox3
            // 
            CheckBox3.AutoSize = true;
            CheckBox3.Checked = true;
            CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked;
            CheckBox3.Location = new System.Drawing.Point(37, 107);
            CheckBox3.Name = "CheckBox3";
            CheckBox3.Size = new System.Drawing.Size(81, 17);
            CheckBox3.TabIndex = 3;
            CheckBox3.Text = "Настройки";
            CheckBox3.UseVisualStyleBackColor = true;
            // 
            // Button1
            // 
            Button1.Anchor = ((AnchorStyles)(AnchorStyles.Bottom | AnchorStyles.Right));
            Button1.Location = new System.Drawing.Point(137, 137);
            Button1.Name = "Button1";
            Button1.Size = new System.Drawing.Size(77, 24);
            Button1.TabIndex = 4;
            Button1.Text = "OK";
            Button1.UseVisualStyleBackColor = true;
            // 
            // CheckBox4
            // 
            CheckBox4.AutoSize = true;
            CheckBox4.Checked = true;
            CheckBox4.CheckState = System.Windows.Forms.CheckState.Checked;
            CheckBox4.Location = new System.Drawing.Point(16, 38);
            CheckBox4.Name = "CheckBox4";
            CheckBox4.Size = new System.Drawing.Size(90, 17);
            CheckBox4.TabIndex = 5;
            CheckBox4.Text = "Удалить всё";
            CheckBox4.UseVisualStyleBackColor = true;
            // 
            // frmUninstall
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(96.0f, 96.0f);
            AutoScaleMode = AutoScaleMode.Dpi;
            ClientSize = new System.Drawing.Size(226, 173);
            Controls.Add(CheckBox4);
            Controls.Add(Button1);
            Controls.Add(CheckBox3);
            Controls.Add(CheckBox2);
            Controls.Add(CheckBox1);
            Controls.Add(Label1);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "frmUninstall";
            StartPosition = FormStartPosition.CenterScreen;
            Text = "BelviNia - деинсталляция";
            ResumeLayout(false);
            PerformLayout();
        }


        internal virtual Label Label1
        {
            get
            {
                return _Label1;
            }

            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _Label1 = value;
            }
        }

        private Label _Label1;
        internal virtual CheckBox CheckBox1
        {
            get
            {
                return _CheckBox1;
            }

            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _CheckBox1 = value;
            }
        }

        private CheckBox _CheckBox1;
        internal virtual CheckBox CheckBox2
        {
            get
            {
                return _CheckBox2;
            }

            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _CheckBox2 = value;
            }
        }

        private CheckBox _CheckBox2;
        internal virtual CheckBox CheckBox3
        {
            get
            {
                return _CheckBox3;
            }

            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                _CheckBox3 = value;
            }
        }

        private CheckBox _CheckBox3;
        internal virtual Button Button1
        {
            get
            {
                return _Button1;
            }

            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value_Click = new EventHandler(Button1_Click);
                if (_Button1 != null)
                {
                    _Button1.Click -= value_Click;
                }

                _Button1 = value;
                if (_Button1 != null)
                {
                    _Button1.Click += value_Click;
                }
            }
        }

        private Button _Button1;
        internal virtual CheckBox CheckBox4
        {
            get
            {
                return _CheckBox4;
            }

            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value_CheckedChanged = new EventHandler(CheckBox4_CheckedChanged);
                if (_CheckBox4 != null)
                {
                    _CheckBox4.CheckedChanged -= value_CheckedChanged;
                }

                _CheckBox4 = value;
                if (_CheckBox4 != null)
                {
                    _CheckBox4.CheckedChanged += value_CheckedChanged;
                }
            }
        }

        private CheckBox _CheckBox4;
    }
}
