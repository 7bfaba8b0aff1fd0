/*
 * End-to-end dialing tests that drive MainForm through the Ui helpers against a separate modem
 * process, which reports each line it receives. Each test saves settings through
 * SharedState.appConfig before Ui.Start, because SetupForm loads them at startup. Modal dialogs
 * are answered by handlers passed to Ui.WhenShown, so clicks that open them can return.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using Xunit;

public class DialTests
{
    [Fact]
    public void ANumberTypedOnTheKeypadIsDialedThroughTheModemAndLogged()
    {
        using (var modem = new Modem())
        {
            // Only the port is set here, and the test expects the other defaults to give tone mode
            // with logging on.
            SharedState.appConfig.Save(new AppSettings { Port = Modem.Port });
            var form = Ui.Start(Ui.TempFile());
            var keys = Ui.Get<Button[]>(form, "keyButtons");
            // Keys follow the order "123456789*0#", so indexes 0, 1 and 11 type "12#".
            keys[0].PerformClick();
            keys[1].PerformClick();
            keys[11].PerformClick();
            // The countdown is registered before the click, because it is modal and would block
            // Dial.
            Ui.WhenShown<CountdownForm>(countdown => countdown.Close());
            Ui.Get<ToolStripButton>(form, "toolStripButton1").PerformClick();
            Assert.Equal("ATDT12#;", modem.Next());
            Assert.Equal("ATH", modem.Next());
            // Each logged command is followed by the modem's reply, and the final newline leaves
            // an empty last line.
            Assert.Equal(new[] { "ATDT12#;", "OK", "ATH", "OK", string.Empty }, Ui.Get<PaddedTextBox>(form, "paddedTextBox").Lines);
            form.Close();
        }
    }

    [Fact]
    public void DoubleClickingARowDialsItsNumberInPulseModeWithoutLogging()
    {
        using (var modem = new Modem())
        {
            SharedState.appConfig.Save(new AppSettings { Port = Modem.Port, IsToneMode = false, LogEnabled = false });
            var file = Ui.TempFile();
            Ui.SavePages(file, Ui.Page("Home", false, "Mum", "555"));
            var form = Ui.Start(file);
            Ui.WhenShown<CountdownForm>(countdown => countdown.Close());
            // This double-clicks row 0; the handler dials the number in that row's second column.
            Ui.Raise(Ui.Get<DataGridView>(form, "dataGridView"), "OnCellDoubleClick", new DataGridViewCellEventArgs(0, 0));
            Assert.Equal("ATDP555;", modem.Next());
            Assert.Equal("ATH", modem.Next());
            // With LogEnabled false, nothing is written to the log.
            Assert.Equal(string.Empty, Ui.Get<PaddedTextBox>(form, "paddedTextBox").Text);
            form.Close();
        }
    }

    [Fact]
    public void WithNoPortEnterShowsTheErrorAndTheProgramGoesOn()
    {
        // The test expects the default settings' port to fail on open.
        SharedState.appConfig.Save(new AppSettings());
        var form = Ui.Start(Ui.TempFile());
        var box = Ui.Get<AutoFitTextBox>(form, "inputTextBox");
        box.Text = "123";
        string error = null;
        Ui.WhenShown<MessageDialog>(dialog =>
        {
            error = dialog.Controls.Find("lblMessage", true)[0].Text;
            dialog.Close();
        });
        // Enter is raised on the inner text box of the number field.
        Ui.Raise(box.TextBox, "OnKeyDown", new KeyEventArgs(Keys.Enter));
        Assert.False(string.IsNullOrEmpty(error));
        Assert.Equal(string.Empty, Ui.Get<PaddedTextBox>(form, "paddedTextBox").Text);
        // The error is caught inside Dial, so the form stays open.
        Assert.True(form.Visible);
        form.Close();
    }

    [Fact]
    public void SettingsSavedWithOkAreShownAndLoadedAtTheNextStart()
    {
        using (new Modem())
        {
            SharedState.appConfig.Save(new AppSettings());
            var form = Ui.Start(Ui.TempFile());
            Ui.WhenShown<PortSettingsForm>(dialog =>
            {
                ((ComboBox)dialog.Controls.Find("cbxPort", true)[0]).SelectedItem = Modem.Port;
                ((RadioButton)dialog.Controls.Find("radioDialModePulse", true)[0]).Checked = true;
                ((Button)dialog.Controls.Find("btnOK", true)[0]).PerformClick();
            });
            Ui.Get<ToolStripButton>(form, "statusButton").PerformClick();
            // The text has the same format as UpdateView's status text, with the rate the test
            // expects from the saved settings.
            const string shown = "Port " + Modem.Port + "  515331804 bps  Pulse";
            Assert.Equal(shown, Ui.Get<ToolStripStatusLabel>(form, "statusLabel").Text);
            form.Close();
            // The second start uses a new page file, so the status text can only come from the
            // settings saved by OK.
            form = Ui.Start(Ui.TempFile());
            Assert.Equal(shown, Ui.Get<ToolStripStatusLabel>(form, "statusLabel").Text);
            form.Close();
        }
    }

    [Fact]
    public void CountdownCountsToItsTotalAndCloses()
    {
        // The test expects a total of 2 to close the form on its own within 1.5 to 5 seconds, with
        // the label at "0".
        var countdown = new CountdownForm("Dial 1", 2, 0);
        var watch = Stopwatch.StartNew();
        countdown.ShowDialog();
        Assert.InRange(watch.ElapsedMilliseconds, 1500, 5000);
        Assert.Equal("0", countdown.Controls[0].Text);
    }

    /// <summary>
    /// The modem stand-in, running at Port while the test lasts.
    /// </summary>
    private sealed class Modem : IDisposable
    {
        public const string Port = "/dev/ttyUSB9";

        private readonly Process process;

        public Modem()
        {
            // The modem program is started from the test's base directory with Port as its only
            // argument.
            var start = new ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "modem"), Port);
            start.UseShellExecute = false;
            start.RedirectStandardOutput = true;
            process = Process.Start(start);
            // The modem's first output line must start with "modem ready" before a test goes on.
            Assert.StartsWith("modem ready", Next());
        }

        /// <summary>
        /// The next line the modem received.
        /// </summary>
        public string Next()
        {
            // Each call waits up to 5 seconds for the next line and fails the test if none comes.
            var line = process.StandardOutput.ReadLineAsync();
            Assert.True(line.Wait(5000), "the modem received nothing");
            return line.Result;
        }

        public void Dispose()
        {
            // The process is killed, then the file at the Port path is deleted.
            process.Kill();
            process.WaitForExit();
            File.Delete(Port);
        }
    }
}
