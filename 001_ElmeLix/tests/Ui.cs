using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// Reaches the program's forms as a user does: controls through the form's fields, dialogs from
/// inside their modal loops.
/// </summary>
internal static class Ui
{
    public static T Get<T>(object owner, string field)
    {
        return (T)owner.GetType().GetField(field, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
    }

    /// <summary>
    /// Runs the action on the next form of type T once it is shown.
    /// </summary>
    public static void WhenShown<T>(Action<T> action) where T : Form
    {
        var timer = new Timer { Interval = 50 };
        timer.Tick += (sender, e) =>
        {
            var form = Application.OpenForms.OfType<T>().FirstOrDefault(f => f.Visible);
            if (form != null)
            {
                timer.Dispose();
                action(form);
            }
        };
        timer.Start();
    }

    /// <summary>
    /// Raises an event the way the control itself does, through its protected On... method.
    /// </summary>
    public static void Raise(object target, string method, EventArgs e)
    {
        target.GetType().GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance, null, new[] { e.GetType() }, null).Invoke(target, new object[] { e });
    }

    public static string TempFile()
    {
        return Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".xml");
    }

    /// <summary>
    /// Starts MainForm, shown, over the pages file given.
    /// </summary>
    public static MainForm Start(string pagesFile)
    {
        AppState.PageSerializer = new PageDataSerializer(typeof(AppDataPage[]), pagesFile);
        var form = new MainForm();
        form.Show();
        Application.DoEvents();
        return form;
    }

    public static void SavePages(string pagesFile, params AppDataPage[] pages)
    {
        new PageDataSerializer(typeof(AppDataPage[]), pagesFile).Save(pages);
    }

    /// <summary>
    /// A page with rows given as description, number, description, number...
    /// </summary>
    public static AppDataPage Page(string name, bool readOnly, params string[] rows)
    {
        var page = new AppDataPage { Name = name, IsReadOnly = readOnly, DialData = new AppDialData[rows.Length / 2] };
        for (int i = 0; i < rows.Length; i += 2)
        {
            page.DialData[i / 2] = new AppDialData { Description = rows[i], Value = rows[i + 1] };
        }

        return page;
    }

    public static string[] Rows(DataGridView grid)
    {
        return grid.Rows.Cast<DataGridViewRow>().Where(row => !row.IsNewRow)
            .SelectMany(row => new[] { (string)row.Cells[0].Value, (string)row.Cells[1].Value }).ToArray();
    }
}
