''' <summary>
''' Configuration for contact
''' </summary>
Public NotInheritable Class ItemEditForm

    ''' <summary>
    ''' Hash of the contacts collection taken in Load; FormClosing compares against it to decide
    ''' whether to report a change.
    ''' </summary>
    Private oldHash As Integer

    Private isChanged As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' True only after an OK close that left the contacts hash different from its value at load;
    ''' stays False after any other close.
    ''' </summary>
    Public Function IsNameChanged() As Boolean
        Return isChanged
    End Function

    Private Sub ItemEditForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oldHash = SharedState.appContacts.GetHashCode()

        txtName.Text = SharedState.appContacts(SharedState.ActiveContact).Name
        ' The first radio button means the contact is writable, and the second is set to its
        ' opposite so exactly one is checked.
        rbLvl1.Checked = Not SharedState.appContacts(SharedState.ActiveContact).IsReadOnly
        rbLvl2.Checked = Not rbLvl1.Checked
    End Sub

    Private Sub ItemEditForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If DialogResult = System.Windows.Forms.DialogResult.OK Then
            SharedState.appContacts(SharedState.ActiveContact).Name = txtName.Text
            SharedState.appContacts(SharedState.ActiveContact).IsReadOnly = Not rbLvl1.Checked

            If SharedState.appContacts.GetHashCode() <> oldHash Then
                isChanged = True
            End If
        End If
    End Sub
End Class
