/*
 * These tests drive the program end to end through the Ui helper. They cover starting over saved
 * pages, settings and window geometry, the Help About dialog, the INI reader and writer, and the
 * padded edit control. The first test starts the form twice and depends on what the first run
 * saved.
 */
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

public class StartTests
{
    [Fact]
    public void StartShowsTheSavedSettingsPagesAndWindowAndExitSavesTheWindow()
    {
        var file = Ui.TempFile();
        Ui.SavePages(file, Ui.Page("Home", false), Ui.Page("Work", true));
        // With IsToneMode false, the status label must end in "Pulse".
        SharedState.appConfig.Save(new AppSettings { Port = "/dev/ttyS3", BaudRate = 2400, IsToneMode = false });
        var saved = new Form { Name = "MainForm", Bounds = new Rectangle(40, 30, 700, 520) };
        // Position, size and state are saved separately, and the started form must restore all
        // three for its Bounds to match.
        new WindowStateManager().SaveWindowPosition(saved);
        new WindowStateManager().SaveWindowSize(saved);
        new WindowStateManager().SaveWindowState(saved);

        var form = Ui.Start(file);
        Assert.Equal("Port /dev/ttyS3  2400 bps  Pulse", Ui.Get<ToolStripStatusLabel>(form, "statusLabel").Text);
        Assert.Equal(new object[] { "Home", "Work" }, Ui.Get<ToolStripComboBox>(form, "pageComboBox").Items.Cast<object>());
        Assert.Equal(new Rectangle(40, 30, 700, 520), form.Bounds);
        Assert.Equal("123456789*0#", string.Concat(Ui.Get<Button[]>(form, "keyButtons").Select(key => key.Text)));
        Assert.True(Ui.Get<PaddedTextBox>(form, "paddedTextBox").ReadOnly);
        form.Bounds = new Rectangle(60, 50, 720, 540);
        // This item must dispose the form and save its current bounds, because the second start
        // expects the moved rectangle.
        Ui.Get<ToolStripMenuItem>(form, "menuItem2").PerformClick();
        Assert.True(form.IsDisposed);

        form = Ui.Start(file);
        Assert.Equal(new Rectangle(60, 50, 720, 540), form.Bounds);
        form.Close();
    }

    [Fact]
    public void HelpAboutShowsTheProgramsTitleVersionCopyrightAndDescription()
    {
        var form = Ui.Start(Ui.TempFile());
        string[] shown = null;
        // The handler is set before the click because the dialog is modal. PerformClick returns
        // only after the timer reads the dialog's controls and closes it from inside the modal
        // loop.
        Ui.WhenShown<AboutDialog>(dialog =>
        {
            shown = dialog.Controls.OfType<Control>().Where(c => c is Label || c is RichTextBox).Select(c => c.Text).ToArray();
            dialog.Close();
        });
        Ui.Get<ToolStripMenuItem>(form, "menuItem11").PerformClick();
        form.Close();
        Assert.Equal(new[] { "ElmeLix", "Version 1.0.0.0", "Copyright © ElmeLix developers", "Phone dialer: keeps pages of numbers and dials them through a modem." }, shown);
    }

    [Fact]
    public void IniFileReadsDefaultsTrimsKeepsEmptyValuesAndCutsAt255()
    {
        var path = Ui.TempFile();
        // The path is converted to backslashes, yet the file is read back at the original path, so
        // the writes must land there.
        var ini = new IniFile(path.Replace('/', '\\'));
        Assert.Equal("none", ini.ReadValue("Dial", "Key", "none"));
        ini.WriteValue("Dial", "Key", "first");
        ini.WriteValue("Dial", "Key", "  value  ");
        ini.WriteValue("Dial", "Empty", string.Empty);
        ini.WriteValue("Other", "Long", new string('x', 300));
        // Lookups ignore case. The second write replaces the first in place, trimmed, as the file
        // text shows.
        Assert.Equal("value", ini.ReadValue("dial", "key", "none"));
        Assert.Equal(string.Empty, ini.ReadValue("Dial", "Empty", "none"));
        // Reads stop at 255 characters even though the file holds all 300.
        Assert.Equal(new string('x', 255), ini.ReadValue("Other", "Long", "none"));
        Assert.Equal("[Dial]\nKey=value\nEmpty=\n[Other]\nLong=" + new string('x', 300) + "\n", File.ReadAllText(path));
    }

    [Fact]
    public void PaddingIsKeptByTheEditControlAcrossResizesWhichStillRaiseResize()
    {
        using (var form = new Form { ClientSize = new Size(200, 100) })
        {
            var box = new PaddedTextBox { Dock = DockStyle.Fill };
            form.Controls.Add(box);
            form.Show();
            box.SetPadding(new Padding(3, 4, 5, 6));
            var resized = 0;
            box.Resize += (sender, e) => resized++;
            form.ClientSize = new Size(300, 150);
            // The method is private, so reflection reads the padding the edit control itself holds
            // after the resize.
            var read = typeof(PaddedTextBox).GetMethod("ReadNativePadding", BindingFlags.NonPublic | BindingFlags.Instance);
            Assert.Equal(new Padding(3, 4, 5, 6), read.Invoke(box, null));
            // The single ClientSize change must raise Resize exactly once.
            Assert.Equal(1, resized);
        }
    }
}
