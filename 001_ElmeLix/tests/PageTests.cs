/*
 * Tests page handling end to end: pages survive restarts from the same file, and read-only pages
 * lock the grid. Edits survive page switches, duplicates keep separate rows, delete confirmation
 * can be turned off, and renaming works through ItemEditForm. Pages are written with Ui.SavePages
 * before Ui.Start reads that file.
 */
using System.Linq;
using System.Windows.Forms;
using Xunit;

public class PageTests
{
    [Fact]
    public void PagesAreKeptAcrossStartsAndNoFileStartsWithOneEmptyPage()
    {
        var file = Ui.TempFile();
        var form = Ui.Start(file);
        // With no file, the form starts with one page, whose name the test expects to be empty.
        Assert.Equal(new object[] { string.Empty }, Ui.Get<ToolStripComboBox>(form, "pageComboBox").Items.Cast<object>());
        Ui.Get<ToolStripButton>(form, "pageButton1").PerformClick();
        // The row goes to the new page and reaches the file through StoreGrid in FormClosing.
        Ui.Get<DataGridView>(form, "dataGridView").Rows.Add("Mum", "123");
        form.Close();
        form = Ui.Start(file);
        var combo = Ui.Get<ToolStripComboBox>(form, "pageComboBox");
        Assert.Equal(2, combo.Items.Count);
        combo.SelectedIndex = 1;
        Assert.Equal(new[] { "Mum", "123" }, Ui.Rows(Ui.Get<DataGridView>(form, "dataGridView")));
        form.Close();
    }

    [Fact]
    public void PickingAPageShowsItsRowsReadOnlyWhereItIsReadOnly()
    {
        var file = Ui.TempFile();
        // The second page is read-only.
        Ui.SavePages(file, Ui.Page("Home", false, "Mum", "123"), Ui.Page("Work", true, "Desk", "200"));
        var form = Ui.Start(file);
        var grid = Ui.Get<DataGridView>(form, "dataGridView");
        Assert.False(grid.ReadOnly);
        Ui.Get<ToolStripComboBox>(form, "pageComboBox").SelectedIndex = 1;
        Assert.Equal(new[] { "Desk", "200" }, Ui.Rows(grid));
        Assert.True(grid.ReadOnly);
        Assert.False(grid.AllowUserToAddRows);
        // SelectPage keeps ActiveContact equal to the picked index.
        Assert.Equal(1, SharedState.ActiveContact);
        form.Close();
    }

    [Fact]
    public void GridEditsSurviveAPageSwitchAndARestart()
    {
        var file = Ui.TempFile();
        Ui.SavePages(file, Ui.Page("Home", false), Ui.Page("Work", false, "Desk", "200"));
        var form = Ui.Start(file);
        var grid = Ui.Get<DataGridView>(form, "dataGridView");
        var combo = Ui.Get<ToolStripComboBox>(form, "pageComboBox");
        grid.Rows.Add("Mum", "123");
        // Focus and DoEvents let the combo's Enter handler store the grid before the switch.
        combo.Focus();
        Application.DoEvents();
        combo.SelectedIndex = 1;
        Assert.Equal(new[] { "Desk", "200" }, Ui.Rows(grid));
        combo.SelectedIndex = 0;
        Assert.Equal(new[] { "Mum", "123" }, Ui.Rows(grid));
        form.Close();
        form = Ui.Start(file);
        // After a restart, the first page shows the stored row again.
        Assert.Equal(new[] { "Mum", "123" }, Ui.Rows(Ui.Get<DataGridView>(form, "dataGridView")));
        form.Close();
    }

    [Fact]
    public void ADuplicatedPageKeepsItsOwnRows()
    {
        var file = Ui.TempFile();
        Ui.SavePages(file, Ui.Page("Home", false, "Mum", "123"));
        var form = Ui.Start(file);
        var grid = Ui.Get<DataGridView>(form, "dataGridView");
        // menuItem7 is Duplicate; the copy is selected and keeps the same name.
        Ui.Get<ToolStripMenuItem>(form, "menuItem7").PerformClick();
        Assert.Equal(new object[] { "Home", "Home" }, Ui.Get<ToolStripComboBox>(form, "pageComboBox").Items.Cast<object>());
        grid.Rows[0].Cells[1].Value = "999";
        Ui.Get<ToolStripComboBox>(form, "pageComboBox").Focus();
        Ui.Get<ToolStripComboBox>(form, "pageComboBox").SelectedIndex = 0;
        // Editing the copy leaves the original's row unchanged.
        Assert.Equal(new[] { "Mum", "123" }, Ui.Rows(grid));
        form.Close();
    }

    [Fact]
    public void DeleteAsksUntilDontShowAgainIsTickedAndTheLastPageLeavesAnEmptyOne()
    {
        var file = Ui.TempFile();
        Ui.SavePages(file, Ui.Page("A", false), Ui.Page("B", false), Ui.Page("C", false));
        var form = Ui.Start(file);
        var combo = Ui.Get<ToolStripComboBox>(form, "pageComboBox");
        var delete = Ui.Get<ToolStripButton>(form, "pageButton2");
        int asked = 0;
        // The first handler answers No without ticking the box, so nothing is deleted.
        Ui.WhenShown<MessageDialog>(dialog => { asked++; dialog.DialogResult = DialogResult.No; });
        delete.PerformClick();
        Assert.Equal(3, combo.Items.Count);
        // This handler ticks don't-show-again and answers Yes. Only the first of the next three
        // deletes asks, so asked ends at 2.
        Ui.WhenShown<MessageDialog>(dialog =>
        {
            asked++;
            ((CheckBox)dialog.Controls.Find("chkDoNotShowCautionMessage", true)[0]).Checked = true;
            dialog.DialogResult = DialogResult.Yes;
        });
        delete.PerformClick();
        delete.PerformClick();
        delete.PerformClick();
        Assert.Equal(2, asked);
        // Deleting all three pages leaves one empty page.
        Assert.Equal(new object[] { string.Empty }, combo.Items.Cast<object>());
        form.Close();
    }

    [Fact]
    public void RenameThroughItemEditFormShowsAndKeepsTheNewNameAndFlag()
    {
        var file = Ui.TempFile();
        Ui.SavePages(file, Ui.Page("Home", false, "Mum", "123"));
        var form = Ui.Start(file);
        Ui.WhenShown<ItemEditForm>(dialog =>
        {
            // The test expects this radio choice to make the page read-only.
            dialog.Controls.Find("txtName", true)[0].Text = "Family";
            ((RadioButton)dialog.Controls.Find("rbLvl2", true)[0]).Checked = true;
            ((Button)dialog.Controls.Find("btnOK", true)[0]).PerformClick();
        });
        // A changed name makes PageButton3_Click save through SelectPage.
        Ui.Get<ToolStripButton>(form, "pageButton3").PerformClick();
        Assert.Equal("Family", Ui.Get<ToolStripComboBox>(form, "pageComboBox").Items[0]);
        Assert.True(Ui.Get<DataGridView>(form, "dataGridView").ReadOnly);
        form.Close();
        form = Ui.Start(file);
        // The new name is read back from the file after a restart.
        Assert.Equal("Family", Ui.Get<ToolStripComboBox>(form, "pageComboBox").Items[0]);
        Assert.Equal(new[] { "Mum", "123" }, Ui.Rows(Ui.Get<DataGridView>(form, "dataGridView")));
        form.Close();
    }
}
