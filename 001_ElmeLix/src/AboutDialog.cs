using System;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

public sealed partial class AboutDialog
{
    private enum ViewMode
    {
        Details,
    }

    /// <summary>
    /// okButton is both AcceptButton and CancelButton, so Enter and Esc both close the dialog with
    /// OK.
    /// </summary>
    private void InitializeComponent()
    {
        components = new Container();
        pictureBox = new PictureBox();
        label1 = new Label();
        label2 = new Label();
        label3 = new Label();
        richTextBox = new RichTextBox();
        panel = new Panel();
        okButton = new Button();
        SuspendLayout();
        pictureBox.Location = new Point(12, 12);
        pictureBox.Name = "pictureBox";
        pictureBox.Size = new Size(32, 32);
        label1.AutoSize = true;
        label1.Font = new Font(FontFamily.GenericSansSerif, 12f, FontStyle.Bold);
        label1.Location = new Point(56, 12);
        label1.Name = "label1";
        label2.AutoSize = true;
        label2.Location = new Point(56, 40);
        label2.Name = "label2";
        label3.AutoSize = true;
        label3.Location = new Point(56, 60);
        label3.Name = "label3";
        richTextBox.Location = new Point(56, 86);
        richTextBox.Name = "richTextBox";
        richTextBox.ReadOnly = true;
        richTextBox.TabStop = false;
        richTextBox.Size = new Size(300, 80);
        okButton.DialogResult = DialogResult.OK;
        okButton.Location = new Point(266, 8);
        okButton.Name = "okButton";
        okButton.Size = new Size(90, 25);
        okButton.Text = "OK";
        panel.Controls.Add(okButton);
        panel.Dock = DockStyle.Bottom;
        panel.Height = 42;
        panel.Name = "panel";
        AcceptButton = okButton;
        AutoScaleMode = AutoScaleMode.None;
        CancelButton = okButton;
        ClientSize = new Size(370, 220);
        Controls.Add(pictureBox);
        Controls.Add(label1);
        Controls.Add(label2);
        Controls.Add(label3);
        Controls.Add(richTextBox);
        Controls.Add(panel);
        FormBorderStyle = FormBorderStyle.FixedDialog;
        MaximizeBox = false;
        MinimizeBox = false;
        Name = "AboutDialog";
        ShowIcon = false;
        ShowInTaskbar = false;
        StartPosition = FormStartPosition.CenterParent;
        Load += AboutDialog_Load;
        ResumeLayout(false);
        PerformLayout();
    }

    /// <summary>
    /// Shows the title, version, copyright and description of the assembly given.
    /// </summary>
    private void AboutDialog_Load(object sender, EventArgs e)
    {
        var title = (AssemblyTitleAttribute)Attribute.GetCustomAttribute(assembly, typeof(AssemblyTitleAttribute));
        var copyright = (AssemblyCopyrightAttribute)Attribute.GetCustomAttribute(assembly, typeof(AssemblyCopyrightAttribute));
        var description = (AssemblyDescriptionAttribute)Attribute.GetCustomAttribute(assembly, typeof(AssemblyDescriptionAttribute));
        // With no title attribute, the assembly's short name is shown, and the caption on the next
        // line follows the same fallback.
        label1.Text = title == null ? assembly.GetName().Name : title.Title;
        Text = "About " + label1.Text;
        label2.Text = "Version " + assembly.GetName().Version;
        label3.Text = copyright == null ? string.Empty : copyright.Copyright;
        richTextBox.Text = description == null ? string.Empty : description.Description;
    }
}
