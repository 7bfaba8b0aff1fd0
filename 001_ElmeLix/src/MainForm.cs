/*
 * Runs the dialer's main window: a keypad, a grid of the current page's numbers and a log box.
 * SetupForm loads the settings and the pages into SharedState, and UpdateView draws them. Before
 * any action that switches pages, saves or dials, StoreGrid copies grid edits back into
 * SharedState.appContacts; otherwise UpdateView would clear them. SelectPage writes every page to
 * the file and redraws. Dial drives the modem over a serial port with AT commands. Closing saves
 * the pages and the window placement.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.IO.Ports;
using System.Windows.Forms;

public sealed partial class MainForm
{
    /// <summary>
    /// Menu items reuse the toolbar handlers. The keypad puts key i at column i % 3 and row i / 3,
    /// so "0" (i = 10) lands at (52, 126).
    /// </summary>
    private void InitializeComponent()
    {
        components = new Container();
        menuStrip = new MenuStrip();
        menuItem1 = new ToolStripMenuItem("&File");
        menuItem2 = new ToolStripMenuItem("E&xit", null, (sender, e) => Close());
        menuItem3 = new ToolStripMenuItem("&Page");
        menuItem4 = new ToolStripMenuItem("&Add", null, PageButton1_Click);
        menuItem5 = new ToolStripMenuItem("&Delete", null, PageButton2_Click);
        menuItem6 = new ToolStripMenuItem("&Properties...", null, PageButton3_Click);
        menuSeparator1 = new ToolStripSeparator();
        menuItem7 = new ToolStripMenuItem("D&uplicate", null, DuplicatePage_Click);
        menuItem8 = new ToolStripMenuItem("&Settings");
        menuItem9 = new ToolStripMenuItem("&Serial Port...", null, StatusButton_Click);
        menuItem10 = new ToolStripMenuItem("&Help");
        menuItem11 = new ToolStripMenuItem("&About...", null, (sender, e) => ShowAbout());
        toolStrip = new ToolStrip();
        toolStripButton1 = new ToolStripButton("Dial", null, (sender, e) => Dial(inputTextBox.Text));
        imageList = new ImageList(components);
        panel1 = new Panel();
        splitContainer = new SplitContainer();
        dataGridView = new DataGridView();
        column1 = new DataGridViewTextBoxColumn();
        column2 = new DataGridViewTextBoxColumn();
        paddedTextBox = new PaddedTextBox();
        statusStrip = new StatusStrip();
        statusLabel = new ToolStripStatusLabel();
        SuspendLayout();

        menuItem1.DropDownItems.Add(menuItem2);
        menuItem3.DropDownItems.AddRange(new ToolStripItem[] { menuItem4, menuItem5, menuItem6, menuSeparator1, menuItem7 });
        menuItem8.DropDownItems.Add(menuItem9);
        menuItem10.DropDownItems.Add(menuItem11);
        menuStrip.Items.AddRange(new ToolStripItem[] { menuItem1, menuItem3, menuItem8, menuItem10 });
        menuStrip.Name = "menuStrip";

        toolStripButton1.Name = "toolStripButton1";
        toolStrip.Items.Add(toolStripButton1);
        toolStrip.Name = "toolStrip";

        // The number box's item takes the free width; its text box is sized to the item.
        toolStrip.LayoutCompleted += (sender, e) => inputTextBox.TextBox.Bounds = inputTextBox.Bounds;

        // Blank placeholders for the page and status buttons' images.
        imageList.ImageSize = new Size(16, 16);
        for (int i = 0; i < 3; i++)
        {
            imageList.Images.Add(new Bitmap(16, 16));
        }

        // The keypad: 1-9, *, 0 and # in four rows of three.
        string keys = "123456789*0#";
        for (int i = 0; i < keys.Length; i++)
        {
            var button = new Button();
            button.Name = "keyButton" + (i + 1);
            button.Text = keys[i].ToString();
            button.Bounds = new Rectangle(6 + (i % 3) * 46, 6 + (i / 3) * 40, 42, 36);
            button.Click += KeyButton_Click;
            keyButtons[i] = button;
            panel1.Controls.Add(button);
        }

        keyButton1 = keyButtons[0];
        keyButton2 = keyButtons[1];
        keyButton3 = keyButtons[2];
        keyButton4 = keyButtons[3];
        keyButton5 = keyButtons[4];
        keyButton6 = keyButtons[5];
        keyButton7 = keyButtons[6];
        keyButton8 = keyButtons[7];
        keyButton9 = keyButtons[8];
        keyButton10 = keyButtons[9];
        keyButton11 = keyButtons[10];
        keyButton12 = keyButtons[11];
        panel1.Dock = DockStyle.Left;
        panel1.Name = "panel1";
        panel1.Width = 150;

        column1.HeaderText = "Description";
        column1.Name = "column1";
        column1.Width = 200;
        column2.HeaderText = "Number";
        column2.Name = "column2";
        column2.Width = 160;
        dataGridView.Columns.AddRange(new DataGridViewColumn[] { column1, column2 });
        dataGridView.Dock = DockStyle.Fill;
        dataGridView.Name = "dataGridView";
        dataGridView.CellDoubleClick += DataGridView_CellDoubleClick;

        paddedTextBox.Dock = DockStyle.Fill;
        paddedTextBox.Name = "paddedTextBox";
        paddedTextBox.ReadOnly = true;
        paddedTextBox.ScrollBars = ScrollBars.Vertical;

        splitContainer.Dock = DockStyle.Fill;
        splitContainer.Name = "splitContainer";
        splitContainer.Orientation = Orientation.Horizontal;
        splitContainer.Panel1.Controls.Add(dataGridView);
        splitContainer.Panel2.Controls.Add(paddedTextBox);

        statusLabel.Name = "statusLabel";
        statusStrip.Items.Add(statusLabel);
        statusStrip.Name = "statusStrip";

        AutoScaleMode = AutoScaleMode.None;
        ClientSize = new Size(640, 480);
        Controls.Add(splitContainer);
        Controls.Add(panel1);
        Controls.Add(statusStrip);
        Controls.Add(toolStrip);
        Controls.Add(menuStrip);
        MainMenuStrip = menuStrip;
        Name = "MainForm";
        StartPosition = FormStartPosition.Manual;
        Text = Application.ProductName;
        FormClosing += MainForm_FormClosing;
        ResumeLayout(false);
        PerformLayout();
        paddedTextBox.SetPadding(new Padding(6));
    }

    /// <summary>
    /// Loads the settings and the pages (one empty page where there is none), and puts the window
    /// back where it was.
    /// </summary>
    private void SetupForm()
    {
        // The loaded settings go into both SharedState.appSerialPort and the settings field;
        // UpdateView, Dial and Log read the field.
        SharedState.appSerialPort = SharedState.appConfig.Load();
        settings = SharedState.appSerialPort;
        // A serializer already stored in AppState is kept; only when there is none is one made for
        // dataPath.
        if (AppState.PageSerializer == null)
        {
            AppState.PageSerializer = new PageDataSerializer(typeof(ElmeLix.AppDataPage[]), dataPath);
        }

        // appContacts is static and shared, so it is cleared first; otherwise pages from an
        // earlier form would stay in the list.
        SharedState.appContacts.Clear();
        // A missing file gives null, and so does an object of another type through "as"; both
        // leave the list empty.
        var pages = AppState.PageSerializer.Load() as AppDataPage[];
        if (pages != null)
        {
            SharedState.appContacts.AddRange(pages);
        }

        // This guarantees at least one page, so index 0 is valid for UpdateView and the later
        // lookups.
        if (SharedState.appContacts.Count == 0)
        {
            SharedState.appContacts.Add(new AppDataPage());
        }

        currentIndex = 0;
        SharedState.ActiveContact = 0;
        var windowStateManager = new WindowStateManager();
        windowStateManager.RestoreWindowPosition(this);
        windowStateManager.RestoreWindowSize(this);
        windowStateManager.RestoreWindowState(this);
    }

    /// <summary>
    /// Fills the page combo, shows the current page's rows (read-only for a read-only page) and
    /// the settings in the status bar.
    /// </summary>
    private void UpdateView()
    {
        // The handler is detached while the combo is refilled; setting SelectedIndex would
        // otherwise call SelectPage, which saves and calls UpdateView again.
        pageComboBox.SelectedIndexChanged -= PageComboBox_SelectedIndexChanged;
        pageComboBox.Items.Clear();
        foreach (var page in SharedState.appContacts)
        {
            pageComboBox.Items.Add(page.Name);
        }

        pageComboBox.SelectedIndex = currentIndex;
        pageComboBox.SelectedIndexChanged += PageComboBox_SelectedIndexChanged;

        var current = SharedState.appContacts[currentIndex];
        dataGridView.Rows.Clear();
        // A page whose DialData is null shows no rows.
        foreach (var data in current.DialData ?? new AppDialData[0])
        {
            dataGridView.Rows.Add(data.Description, data.Value);
        }

        // A read-only page also hides the grid's new row and blocks deleting rows.
        dataGridView.ReadOnly = current.IsReadOnly;
        dataGridView.AllowUserToAddRows = !current.IsReadOnly;
        dataGridView.AllowUserToDeleteRows = !current.IsReadOnly;
        // For example, port COM1 at 9600 in tone mode gives "Port COM1  9600 bps  Tone", with two
        // spaces between the parts.
        statusLabel.Text = "Port " + settings.Port + "  " + settings.BaudRate + " bps  " + (settings.IsToneMode ? "Tone" : "Pulse");
    }

    /// <summary>
    /// Stores the grid's rows into the current page as new entries, unless the page is read-only.
    /// </summary>
    private void StoreGrid()
    {
        var page = SharedState.appContacts[currentIndex];
        // EndEdit commits a cell that is still being edited, even on a read-only page, before any
        // rows are read.
        dataGridView.EndEdit();
        if (page.IsReadOnly)
        {
            return;
        }

        var rows = new List<AppDialData>();
        foreach (DataGridViewRow row in dataGridView.Rows)
        {
            // The grid's blank new row is skipped, and Convert.ToString turns an empty (null) cell
            // into an empty string.
            if (!row.IsNewRow)
            {
                var data = new AppDialData();
                data.Description = Convert.ToString(row.Cells[0].Value);
                data.Value = Convert.ToString(row.Cells[1].Value);
                rows.Add(data);
            }
        }

        // The page gets a new array of new entries; old entries are not changed in place.
        page.DialData = rows.ToArray();
    }

    /// <summary>
    /// Makes the page at index the current one, writes the pages back and shows them.
    /// </summary>
    private void SelectPage(int index)
    {
        // currentIndex and SharedState.ActiveContact are kept equal. Callers run StoreGrid first,
        // because UpdateView replaces the grid's rows.
        currentIndex = index;
        SharedState.ActiveContact = index;
        AppState.PageSerializer.Save(SharedState.appContacts.ToArray());
        UpdateView();
    }

    /// <summary>
    /// The grid is stored when the combo gets focus, before a selection change can switch pages and
    /// discard the edits.
    /// </summary>
    private void PageComboBox_Enter(object sender, EventArgs e)
    {
        StoreGrid();
    }

    private void PageComboBox_SelectedIndexChanged(object sender, EventArgs e)
    {
        SelectPage(pageComboBox.SelectedIndex);
    }

    private void PageButton1_Click(object sender, EventArgs e)
    {
        StoreGrid();
        SharedState.appContacts.Add(new AppDataPage());
        SelectPage(SharedState.appContacts.Count - 1);
    }

    private void DuplicatePage_Click(object sender, EventArgs e)
    {
        StoreGrid();
        // StoreGrid runs first, so the copy includes the current grid edits.
        SharedState.appContacts.Add(SharedState.appContacts[currentIndex].Clone());
        SelectPage(SharedState.appContacts.Count - 1);
    }

    /// <summary>
    /// Deletes the current page after asking, until the question's "don't show again" box is
    /// ticked; the last page deleted leaves one empty page.
    /// </summary>
    private void PageButton2_Click(object sender, EventArgs e)
    {
        StoreGrid();
        // Once the box is ticked, even with a No answer, later deletes on this form are not asked
        // about.
        if (askBeforeDelete)
        {
            using (var dialog = new MessageDialog("Delete the page \"" + SharedState.appContacts[currentIndex].Name + "\"?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, true))
            {
                var answer = dialog.ShowDialog(this);
                if (dialog.IsOptionChecked())
                {
                    askBeforeDelete = false;
                }

                if (answer != DialogResult.Yes)
                {
                    return;
                }
            }
        }

        SharedState.appContacts.RemoveAt(currentIndex);
        if (SharedState.appContacts.Count == 0)
        {
            SharedState.appContacts.Add(new AppDataPage());
        }

        // For example, with three pages, deleting index 2 leaves two, and Math.Min(2, 1) selects
        // the new last page. Deleting the only page adds an empty one and selects 0.
        SelectPage(Math.Min(currentIndex, SharedState.appContacts.Count - 1));
    }

    private void PageButton3_Click(object sender, EventArgs e)
    {
        StoreGrid();
        using (var dialog = new ItemEditForm())
        {
            dialog.ShowDialog(this);
            // Only a name change saves and redraws here.
            if (dialog.IsNameChanged())
            {
                SelectPage(currentIndex);
            }
        }
    }

    private void StatusButton_Click(object sender, EventArgs e)
    {
        StoreGrid();
        using (var dialog = new PortSettingsForm())
        {
            dialog.ShowDialog(this);
        }

        UpdateView();
    }

    private void ShowAbout()
    {
        using (var dialog = new AboutDialog())
        {
            dialog.ShowDialog(this);
        }
    }

    private void KeyButton_Click(object sender, EventArgs e)
    {
        inputTextBox.Text += ((Button)sender).Text;
    }

    private void InputTextBox_KeyDown(object sender, KeyEventArgs e)
    {
        if (e.KeyCode == Keys.Enter)
        {
            // SuppressKeyPress stops the Enter key from reaching the text box after dialing.
            e.SuppressKeyPress = true;
            Dial(inputTextBox.Text);
        }
    }

    private void DataGridView_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
    {
        // A RowIndex of -1 is the header row. The number is read from the second column.
        if (e.RowIndex >= 0 && !dataGridView.Rows[e.RowIndex].IsNewRow)
        {
            Dial(Convert.ToString(dataGridView.Rows[e.RowIndex].Cells[1].Value));
        }
    }

    /// <summary>
    /// Has the modem dial the number, gives the user a countdown to lift the handset, then hangs
    /// up. A port that fails shows its error and nothing more happens.
    /// </summary>
    private void Dial(string number)
    {
        StoreGrid();
        try
        {
            // The using block closes the port when it is left, also when an exception is thrown.
            using (var port = new SerialPort(settings.Port, settings.BaudRate))
            {
                port.NewLine = "\r\n";
                port.ReadTimeout = 3000;
                port.Open();
                // ATDT dials in tone mode and ATDP in pulse mode; for example, "12#" gives
                // "ATDT12#;". In the Hayes command set, the trailing semicolon keeps the modem in
                // command mode so that ATH can follow.
                Send(port, (settings.IsToneMode ? "ATDT" : "ATDP") + number + ";");
                // The modal countdown blocks here, and ATH is sent however the countdown was
                // closed.
                using (var countdown = new CountdownForm("Dial " + number, 5, 0))
                {
                    countdown.ShowDialog(this);
                }

                Send(port, "ATH");
            }
        }
        catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException || ex is ArgumentException || ex is InvalidOperationException || ex is TimeoutException)
        {
            // Only the exception types in the filter reach here; any other exception propagates
            // out of Dial.
            using (var dialog = new MessageDialog(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, false))
            {
                dialog.ShowDialog(this);
            }
        }
    }

    /// <summary>
    /// Sends one command line and waits for the modem's reply.
    /// </summary>
    private void Send(SerialPort port, string command)
    {
        // Commands end with "\r" alone, while replies are read up to the "\r\n" NewLine.
        port.Write(command + "\r");
        Log(command);
        string reply;
        // Blank lines are skipped, so a reply of "\r\nOK\r\n" is read as "" and then "OK". If no
        // line arrives within ReadTimeout, ReadLine throws a TimeoutException, which Dial catches.
        do
        {
            reply = port.ReadLine().Trim();
        }
        while (reply.Length == 0);
        Log(reply);
    }

    private void Log(string text)
    {
        // Each entry ends with a newline, so the log's Lines always end with an empty string.
        if (settings.LogEnabled)
        {
            paddedTextBox.AppendText(text + Environment.NewLine);
        }
    }

    private void MainForm_FormClosing(object sender, FormClosingEventArgs e)
    {
        // The grid is stored before saving, so the last edits reach the file.
        StoreGrid();
        AppState.PageSerializer.Save(SharedState.appContacts.ToArray());
        var windowStateManager = new WindowStateManager();
        windowStateManager.SaveWindowPosition(this);
        windowStateManager.SaveWindowSize(this);
        windowStateManager.SaveWindowState(this);
    }
}
