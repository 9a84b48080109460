/*
 * Tests that drive the uninstall form against a throwaway data folder. Each test instance points
 * XDG_CONFIG_HOME at a fresh temp directory and fills the data folder under it. It then works the
 * form's boxes and OK button as a user would, and checks which entries remain. Dispose restores
 * the variable and deletes the temp tree. The last test starts the program as a separate mono
 * process with no data folder and expects a clean exit.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using WindowsApplication1;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// The uninstaller removes what its boxes name from the data folder it finds under the user's
/// application data (Mono takes that from XDG_CONFIG_HOME). Its paths use backslashes, so the
/// tests run with MONO_IOMAP=all.
/// </summary>
public class UninstallTests : IDisposable
{
    /// <summary>
    /// Remaining keeps this order, so every expected array in the theory rows must list entries in
    /// this same order. No row expects test to remain, so every tested choice is expected to remove
    /// it.
    /// </summary>
    private static readonly string[] Items = { "settings.xml", "Dic", "Lib", "test", "excwords.txt", "numeric.dic" };
    /// <summary>
    /// The N format gives 32 hex digits with no dashes. xUnit builds one instance per test, so each
    /// test gets its own folder.
    /// </summary>
    private readonly string config = Path.Combine(Path.GetTempPath(), "WindowsApplication1.Tests." + Guid.NewGuid().ToString("N"));
    private readonly string dataFolder;
    /// <summary>
    /// This is read when the field is initialised, before the constructor overwrites the variable.
    /// It may be null, and Dispose then clears the variable again.
    /// </summary>
    private readonly string oldConfig = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME");

    public UninstallTests()
    {
        dataFolder = Path.Combine(config, "BelviNia");
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", config);
    }

    public void Dispose()
    {
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldConfig);
        if (Directory.Exists(config)) Directory.Delete(config, true);
    }

    /// <summary>
    /// Each subfolder holds a file, so removing it needs a recursive delete. CreateDirectory also
    /// creates config and the data folder itself.
    /// </summary>
    private void MakeDataFolder()
    {
        foreach (string dir in new[] { "Dic", "Lib", "test" })
        {
            Directory.CreateDirectory(Path.Combine(dataFolder, dir));
            File.WriteAllText(Path.Combine(dataFolder, dir, "file.txt"), dir);
        }
        foreach (string file in new[] { "settings.xml", "excwords.txt", "numeric.dic" })
            File.WriteAllText(Path.Combine(dataFolder, file), file);
    }

    private string[] Remaining()
    {
        return Items.Where(i => File.Exists(Path.Combine(dataFolder, i)) || Directory.Exists(Path.Combine(dataFolder, i))).ToArray();
    }

    /// <summary>Shows the form, sets the boxes as a user would, and presses OK.</summary>
    private void RunForm(bool all, bool dictionaries, bool projects, bool settings)
    {
        using (frmUninstall form = new frmUninstall())
        {
            // Load ends the process when it finds no data folder: make sure the form finds this one.
            Assert.Equal(dataFolder, typeof(frmUninstall).GetProperty("appPath", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form));
            form.Show();
            Assert.True(form.Visible);
            ((CheckBox)form.Controls["CheckBox4"]).Checked = all;
            if (!all)
            {
                ((CheckBox)form.Controls["CheckBox1"]).Checked = dictionaries;
                ((CheckBox)form.Controls["CheckBox2"]).Checked = projects;
                ((CheckBox)form.Controls["CheckBox3"]).Checked = settings;
            }
            ((Button)form.Controls["Button1"]).PerformClick();
            Assert.False(form.Visible);
        }
    }

    /// <summary>
    /// For example, the first row checks only dictionaries. That removes Dic, excwords.txt,
    /// numeric.dic and test, leaving settings.xml and Lib.
    /// </summary>
    [Theory]
    [InlineData(true, false, false, new[] { "settings.xml", "Lib" })]
    [InlineData(false, true, false, new[] { "settings.xml", "Dic", "excwords.txt", "numeric.dic" })]
    [InlineData(false, false, true, new[] { "Dic", "Lib", "excwords.txt", "numeric.dic" })]
    [InlineData(false, false, false, new[] { "settings.xml", "Dic", "Lib", "excwords.txt", "numeric.dic" })]
    [InlineData(true, true, false, new[] { "settings.xml" })]
    public void CheckedBoxesRemoveWhatTheyName(bool dictionaries, bool projects, bool settings, string[] left)
    {
        MakeDataFolder();
        RunForm(false, dictionaries, projects, settings);
        Assert.Equal(left, Remaining());
    }

    [Fact]
    public void DeleteAllRemovesTheWholeFolder()
    {
        MakeDataFolder();
        RunForm(true, true, true, true);
        Assert.False(Directory.Exists(dataFolder));
    }

    [Fact]
    public void DeleteAllLocksTheOtherBoxes()
    {
        using (frmUninstall form = new frmUninstall())
        {
            CheckBox all = (CheckBox)form.Controls["CheckBox4"];
            CheckBox[] boxes = new[] { "CheckBox1", "CheckBox2", "CheckBox3" }.Select(n => (CheckBox)form.Controls[n]).ToArray();
            all.Checked = false;
            // This asserts that each box is unchecked and enabled.
            Assert.All(boxes, b => Assert.False(b.Checked || !b.Enabled));
            all.Checked = true;
            Assert.All(boxes, b => Assert.True(b.Checked && !b.Enabled));
        }
    }

    [Fact]
    public void ExitsAtOnceWithoutSettings()
    {
        // Started as its own process: no settings.xml in any folder it looks at.
        Directory.CreateDirectory(config);
        // The quotes keep an assembly path with spaces as one argument. UseShellExecute must be
        // false for EnvironmentVariables to apply.
        ProcessStartInfo psi = new ProcessStartInfo("mono", "\"" + typeof(frmUninstall).Assembly.Location + "\"") { UseShellExecute = false };
        psi.EnvironmentVariables["XDG_CONFIG_HOME"] = config;
        using (Process p = Process.Start(psi))
        {
            // The test waits at most 30 seconds and kills a hung process so it cannot outlive the
            // test.
            bool exited = p.WaitForExit(30000);
            if (!exited) p.Kill();
            Assert.True(exited);
            Assert.Equal(0, p.ExitCode);
        }
    }
}
