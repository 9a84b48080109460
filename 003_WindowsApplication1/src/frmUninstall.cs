/*
 * Runs as a small dialog that deletes user data for the application. Main starts the dialog
 * through the default-instance accessor. On Load, the process exits if no data folder containing
 * settings.xml can be found. When OK is clicked, the chosen categories of data are removed from
 * that folder, and each deletion is attempted separately with its errors ignored. The "delete all"
 * box ticks and locks the three category boxes.
 */
using System;
using System.IO;
using System.Windows.Forms;

namespace WindowsApplication1
{
    public partial class frmUninstall
    {
        /// <summary>
        /// Caches the data folder once it is found.
        /// </summary>
        protected string _appPath;

        public frmUninstall()
        {
            // These handlers are attached before InitializeComponent runs. Button1 and CheckBox4
            // get their handlers through their property setters during that call.
            FormClosed += new FormClosedEventHandler(frmUninstall_FormClosed);
            Load += new EventHandler(frmUninstall_Load);

            // Этот вызов является обязательным для конструктора форм Windows Form.
            InitializeComponent();
        }

        [STAThread]
        public static void Main()
        {
            global::System.Windows.Forms.Application.Run(WindowsApplication1.My.MyProject.Forms.frmUninstall);
        }

        private string appPath
        {
            get
            {
                // If no folder matches, the lookup runs again on every read and returns null.
                if (string.IsNullOrEmpty(_appPath))
                {
                    // Locations are tried in this order: the startup folder, then the per-user
                    // roaming data folder, then the machine-wide data folder. The first one
                    // containing settings.xml is used.
                    if (File.Exists(Path.Combine(Application.StartupPath, "settings.xml")))
                    {
                        _appPath = Application.StartupPath;
                    }
                    else if (File.Exists(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BelviNia") + "\\settings.xml"))
                    {
                        _appPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BelviNia");
                    }
                    else if (File.Exists(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "BelviNia") + "\\settings.xml"))
                    {
                        _appPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "BelviNia");
                    }
                }

                return _appPath;
            }
        }

        private void Button1_Click(object sender, EventArgs e)
        {
            // When all three categories are ticked, the whole folder is removed first. The later
            // steps then find their paths missing, and the resulting exceptions are swallowed.
            if (CheckBox1.Checked & CheckBox2.Checked & CheckBox3.Checked)
            {
                try
                {
                    Directory.Delete(appPath, true);
                }
                catch
                {
                }
            }

            if (CheckBox1.Checked)
            {
                // All three deletions share one try block, so if the Dic folder is absent, the two
                // file deletions after it do not run.
                try
                {
                    Directory.Delete(appPath + @"\Dic", true);
                    File.Delete(appPath + @"\excwords.txt");
                    File.Delete(appPath + @"\numeric.dic");
                }
                catch
                {
                }
            }

            if (CheckBox2.Checked)
            {
                try
                {
                    Directory.Delete(appPath + @"\Lib", true);
                }
                catch
                {
                }
            }

            if (CheckBox3.Checked)
            {
                try
                {
                    File.Delete(appPath + @"\settings.xml");
                }
                catch
                {
                }
            }

            try
            {
                // Runs whatever boxes are ticked.
                Directory.Delete(appPath + @"\test", true);
            }
            catch
            {
            }

            Close();

        }

        private void frmUninstall_FormClosed(object sender, FormClosedEventArgs e)
        {
        }

        private void frmUninstall_Load(object sender, EventArgs e)
        {
            // Exit code 0 ends the process before the dialog is shown.
            if (string.IsNullOrEmpty(appPath))
                Environment.Exit(0);
        }

        private void CheckBox4_CheckedChanged(object sender, EventArgs e)
        {
            // The designer ticks CheckBox4 after its setter has attached this handler, so the
            // three boxes start out ticked and disabled.
            foreach (CheckBox cb in new CheckBox[] { CheckBox1, CheckBox2, CheckBox3 })
            {
                cb.Checked = CheckBox4.Checked;
                cb.Enabled = !CheckBox4.Checked;
            }
        }
    }
}
