''' <summary>
''' Drives the three dialogs through their named controls while they are shown, and checks what they
''' write into SharedState and into the settings store. Each test sets SharedState first because the
''' dialogs take the active page or the settings from it. For ItemEditForm and PortSettingsForm, the
''' tests expect a Cancel close to leave the shared data unchanged and a click on OK to write it
''' back. Controls are found by name with a recursive search, so renaming a control breaks these
''' tests.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' The search includes nested containers and takes the first match. An unknown name makes (0)
    ''' throw IndexOutOfRangeException, and a control of another type makes DirectCast throw
    ''' InvalidCastException.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub ItemEditFormWritesBackAndReportsAChangeOnlyOnOk()
        ' The dialog edits the page at ActiveContact, so before each case the list is reset to one
        ' known page.
        SharedState.appContacts.Clear()
        SharedState.appContacts.Add(New AppDataPage With {.Name = "Home"})
        SharedState.ActiveContact = 0
        Using dialog As New ItemEditForm()
            dialog.Show()
            Find(Of TextBox)(dialog, "txtName").Text = "Work"
            ' Cancel path: the typed "Work" must not reach the page, and no name change may be
            ' reported.
            dialog.DialogResult = DialogResult.Cancel
            dialog.Close()
            Assert.Equal("Home", SharedState.appContacts(0).Name)
            Assert.False(dialog.IsNameChanged())
        End Using
        Using dialog As New ItemEditForm()
            dialog.Show()
            ' An OK close with the name still "Home" must not count as a name change.
            dialog.DialogResult = DialogResult.OK
            dialog.Close()
            Assert.False(dialog.IsNameChanged())
        End Using
        Using dialog As New ItemEditForm()
            dialog.Show()
            Find(Of TextBox)(dialog, "txtName").Text = "Work"
            Find(Of RadioButton)(dialog, "rbLvl2").Checked = True
            ' PerformClick runs the OK handler, which is expected to copy both the new name and
            ' the rbLvl2 choice into the page, with rbLvl2 giving IsReadOnly True.
            Find(Of Button)(dialog, "btnOK").PerformClick()
            dialog.Close()
            Assert.Equal("Work", SharedState.appContacts(0).Name)
            Assert.True(SharedState.appContacts(0).IsReadOnly)
            Assert.True(dialog.IsNameChanged())
        End Using
    End Sub

    <Fact>
    Public Sub MessageDialogFillsButtonsFromTheRightAndShowsTheIconAndOption()
        ' With YesNo, buttons are filled from the right: btnCancel becomes No, btnNo becomes Yes,
        ' and btnYes stays hidden.
        Using dialog As New MessageDialog("Delete?", "ElmeLix", MessageBoxButtons.YesNo, MessageBoxIcon.Question, True)
            dialog.Show()
            Assert.False(Find(Of Button)(dialog, "btnYes").Visible)
            Assert.Equal(DialogResult.Yes, Find(Of Button)(dialog, "btnNo").DialogResult)
            Assert.Equal(DialogResult.No, Find(Of Button)(dialog, "btnCancel").DialogResult)
            Assert.NotNull(Find(Of PictureBox)(dialog, "pbxImage").Image)
            Assert.False(dialog.IsOptionChecked())
            Find(Of CheckBox)(dialog, "chkDoNotShowCautionMessage").Checked = True
            Assert.True(dialog.IsOptionChecked())
        End Using
        ' With OK alone, only btnCancel is used. MessageBoxIcon.None leaves no image and a 20-wide
        ' picture box, and False hides the option box.
        Using dialog As New MessageDialog("Failed", "ElmeLix", MessageBoxButtons.OK, MessageBoxIcon.None, False)
            dialog.Show()
            Assert.False(Find(Of Button)(dialog, "btnNo").Visible)
            Assert.Equal(DialogResult.OK, Find(Of Button)(dialog, "btnCancel").DialogResult)
            Assert.Null(Find(Of PictureBox)(dialog, "pbxImage").Image)
            Assert.Equal(20, Find(Of PictureBox)(dialog, "pbxImage").Width)
            Assert.False(Find(Of CheckBox)(dialog, "chkDoNotShowCautionMessage").Visible)
        End Using
        ' With YesNoCancel all three buttons are used, so btnYes gets Yes and btnCancel gets
        ' Cancel.
        Using dialog As New MessageDialog("Retry?", "ElmeLix", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Error, False)
            dialog.Show()
            Assert.Equal(DialogResult.Yes, Find(Of Button)(dialog, "btnYes").DialogResult)
            Assert.Equal(DialogResult.Cancel, Find(Of Button)(dialog, "btnCancel").DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub PortSettingsFallBackForAMissingPortAndAnUnknownRateAndOnlyOkSaves()
        ' "/dev/gone" matches no port and 1234 is not a listed rate, so the dialog is expected to
        ' show an empty port and fall back to baud index 10.
        SharedState.appSerialPort = New AppSettings With {.Port = "/dev/gone", .BaudRate = 1234, .IsToneMode = False}
        Using dialog As New PortSettingsForm()
            dialog.Show()
            Assert.Equal(String.Empty, Find(Of ComboBox)(dialog, "cbxPort").Text)
            Assert.Equal(10, Find(Of ComboBox)(dialog, "cbxBaud").SelectedIndex)
            Find(Of ComboBox)(dialog, "cbxBaud").SelectedIndex = 3
            ' Cancelling after a rate change must leave both IsSettingsChanged and the shared
            ' BaudRate untouched.
            dialog.DialogResult = DialogResult.Cancel
            dialog.Close()
            Assert.False(dialog.IsSettingsChanged())
            Assert.Equal(1234, SharedState.appSerialPort.BaudRate)
        End Using
        Dim rate As String
        Using dialog As New PortSettingsForm()
            dialog.Show()
            Find(Of ComboBox)(dialog, "cbxBaud").SelectedIndex = 3
            ' The shown text is kept because the test compares the saved rate as text and does not
            ' fix which rate index 3 holds.
            rate = Find(Of ComboBox)(dialog, "cbxBaud").Text
            Find(Of Button)(dialog, "btnOK").PerformClick()
            dialog.Close()
            Assert.True(dialog.IsSettingsChanged())
        End Using
        ' Load reads back what OK saved. The empty port and the False tone flag show that every
        ' field was saved, not only the rate.
        Dim saved As AppSettings = SharedState.appConfig.Load()
        Assert.Equal(rate, saved.BaudRate.ToString())
        Assert.Equal(String.Empty, saved.Port)
        Assert.False(saved.IsToneMode)
    End Sub

    <Fact>
    Public Sub ANonStandardModemForcesToneAndDisablesPulse()
        ' IsToneMode False is expected to check the pulse radio when the dialog is shown.
        SharedState.appSerialPort = New AppSettings With {.IsToneMode = False}
        Using dialog As New PortSettingsForm()
            dialog.Show()
            Dim pulse As RadioButton = Find(Of RadioButton)(dialog, "radioDialModePulse")
            Assert.True(pulse.Checked)
            ' Choosing radioModem2 is expected to force tone and disable pulse. Going back to
            ' radioModem1 re-enables pulse, but which mode is then checked is not asserted.
            Find(Of RadioButton)(dialog, "radioModem2").Checked = True
            Assert.True(Find(Of RadioButton)(dialog, "radioDialModeTone").Checked)
            Assert.False(pulse.Enabled)
            Find(Of RadioButton)(dialog, "radioModem1").Checked = True
            Assert.True(pulse.Enabled)
        End Using
    End Sub

End Class
