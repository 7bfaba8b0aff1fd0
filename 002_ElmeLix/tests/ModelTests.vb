<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Tests run one at a time for the whole assembly, because DialogTests replaces SharedState fields
''' and saves through the shared store.
''' </summary>
Public Class ModelTests

    <Fact>
    Public Sub EntryHashKeepsTheFieldsApart()
        ' "ab"+"" and "a"+"b" concatenate to the same text, so equal hashes here would mean the
        ' two fields are merged without anything to keep them apart.
        Dim joined As New AppDialData With {.Description = "ab", .Value = ""}
        Dim split As New AppDialData With {.Description = "a", .Value = "b"}
        Assert.NotEqual(joined.GetHashCode(), split.GetHashCode())
        ' Equal contents must give equal hashes, so the hash follows the values and not the
        ' instance.
        Assert.Equal(split.GetHashCode(), New AppDialData With {.Description = "a", .Value = "b"}.GetHashCode())
    End Sub

    <Fact>
    Public Sub PageHashTreatsNoEntriesAsAnEmptyArrayAndFollowsEachEntry()
        Dim page As New AppDataPage With {.Name = "Home"}
        Dim none As Integer = page.GetHashCode()
        ' A page whose DialData is Nothing must hash the same as one with an empty array.
        page.DialData = New AppDialData() {}
        Assert.Equal(none, page.GetHashCode())
        page.DialData = New AppDialData() {New AppDialData With {.Value = "1"}}
        Assert.NotEqual(none, page.GetHashCode())
    End Sub

    <Fact>
    Public Sub SettingsHashFollowsEachOfTheSixFields()
        ' Each lambda moves one field away from its AppSettings default. The test relies on these
        ' values differing from the defaults.
        Dim changes As New List(Of Action(Of AppSettings)) From {
            Sub(s) s.SD = 1, Sub(s) s.Port = "COM2", Sub(s) s.BaudRate = 2400,
            Sub(s) s.IsStandardModem = False, Sub(s) s.IsToneMode = False, Sub(s) s.LogEnabled = False}
        Dim plain As Integer = New AppSettings().GetHashCode()
        For Each change As Action(Of AppSettings) In changes
            Dim settings As New AppSettings()
            change(settings)
            Assert.NotEqual(plain, settings.GetHashCode())
        Next
    End Sub

    <Fact>
    Public Sub PageListHashChangesWithANameAFlagARowOrTheOrderAndNotOtherwise()
        Dim pages As New AppDataPageList()
        pages.Add(New AppDataPage With {.Name = "Home", .DialData = New AppDialData() {New AppDialData With {.Value = "1"}}})
        pages.Add(New AppDataPage With {.Name = "Work"})
        Dim before As Integer = pages.GetHashCode()
        ' Replacing a page with its Clone must keep the list hash, so a copy does not count as an
        ' edit.
        pages(0) = pages(0).Clone()
        Assert.Equal(before, pages.GetHashCode())
        pages(0).Name = "Family"
        Assert.NotEqual(before, pages.GetHashCode())
        pages(0).Name = "Home"
        pages(1).IsReadOnly = True
        Assert.NotEqual(before, pages.GetHashCode())
        pages(1).IsReadOnly = False
        ' The row is edited in place, and the list hash still changes because GetHashCode rehashes
        ' every page on each call.
        pages(0).DialData(0).Value = "2"
        Assert.NotEqual(before, pages.GetHashCode())
        pages(0).DialData(0).Value = "1"
        ' The pages are the same but reversed, so the per-page lines are joined in another order
        ' and the hash changes.
        pages.Reverse()
        Assert.NotEqual(before, pages.GetHashCode())
    End Sub

    <Fact>
    Public Sub IniFileReadsDefaultsTrimsKeepsEmptyValuesAndCutsAt255()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".ini")
        Dim ini As New IniFile(path.Replace("/"c, "\"c))
        Assert.Equal("none", ini.ReadValue("Dial", "Key", "none"))
        ' Expected on read: the value is trimmed, Nothing comes back as an empty string and not
        ' the default, and 300 characters are cut to 255.
        ini.WriteValue("Dial", "Key", "  value  ")
        ini.WriteValue("Dial", "Empty", Nothing)
        ini.WriteValue("Dial", "Long", New String("x"c, 300))
        Assert.Equal("value", ini.ReadValue("Dial", "Key", "none"))
        Assert.Equal(String.Empty, ini.ReadValue("Dial", "Empty", "none"))
        Assert.Equal(New String("x"c, 255), ini.ReadValue("Dial", "Long", "none"))
    End Sub

    <Fact>
    Public Sub WindowStateManagerSavesNormalBoundsOnlyAndRestoresOnlyMaximized()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".ini")
        ' A normal form and then a minimized one are saved under the same name "F". The minimized
        ' saves must not overwrite the stored bounds, and Minimized must not be restored.
        Dim manager As New WindowStateManager(path)
        Dim normal As New Form With {.Name = "F", .Bounds = New Rectangle(10, 20, 300, 200)}
        manager.SaveWindowPosition(normal)
        manager.SaveWindowSize(normal)
        Dim minimized As New Form With {.Name = "F", .Bounds = New Rectangle(50, 60, 400, 250), .WindowState = FormWindowState.Minimized}
        manager.SaveWindowPosition(minimized)
        manager.SaveWindowSize(minimized)
        manager.SaveWindowState(minimized)

        Dim restored As New Form With {.Name = "F"}
        manager.RestoreWindowPosition(restored)
        manager.RestoreWindowSize(restored)
        manager.RestoreWindowState(restored)
        Assert.Equal(New Rectangle(10, 20, 300, 200), restored.Bounds)
        Assert.Equal(FormWindowState.Normal, restored.WindowState)

        Dim ini As New IniFile(path)
        ' These values are written straight into the manager's file: Maximized must be restored,
        ' while the non-numeric width is ignored and 300 kept.
        ini.WriteValue("F", "State", "Maximized")
        ini.WriteValue("F", "Width", "wide")
        manager.RestoreWindowState(restored)
        manager.RestoreWindowSize(restored)
        Assert.Equal(FormWindowState.Maximized, restored.WindowState)
        Assert.Equal(300, restored.Width)
    End Sub

End Class
