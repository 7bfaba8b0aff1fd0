/*
 * Shows a modal countdown that closes on its own. Load shows the starting count, and each timer
 * tick lowers it until the total is reached. At that point the timer stops, finishedHandler is
 * called and the form closes.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

public sealed partial class CountdownForm
{
    private void InitializeComponent()
    {
        components = new Container();
        components.Add(timer);
        label = new Label();
        SuspendLayout();
        label.Dock = DockStyle.Fill;
        label.Font = new Font(FontFamily.GenericSansSerif, 24f);
        label.Name = "label";
        label.TextAlign = ContentAlignment.MiddleCenter;
        AutoScaleMode = AutoScaleMode.None;
        ClientSize = new Size(260, 100);
        Controls.Add(label);
        FormBorderStyle = FormBorderStyle.FixedDialog;
        MaximizeBox = false;
        MinimizeBox = false;
        Name = "CountdownForm";
        ShowIcon = false;
        ShowInTaskbar = false;
        StartPosition = FormStartPosition.CenterParent;
        Load += CountdownForm_Load;
        ResumeLayout(false);
    }

    private void CountdownForm_Load(object sender, EventArgs e)
    {
        label.Text = (total - current).ToString();
    }

    /// <summary>
    /// Counts one second; at the total the countdown stops, tells finishedHandler and closes.
    /// </summary>
    private void Timer_Tick(object sender, EventArgs e)
    {
        // The label is updated before the check, so the final 0 is shown. For example, total 5
        // with current starting at 0 shows 5 at load, then 4 down to 0, and the fifth tick stops.
        current++;
        label.Text = (total - current).ToString();
        if (current < total)
        {
            return;
        }

        timer.Stop();
        if (finishedHandler != null)
        {
            finishedHandler(this, EventArgs.Empty);
        }

        Close();
    }
}
