' Shows a custom message box modelled on MessageBox. The constructor sets the text and caption,
' maps the MessageBoxButtons value onto up to three designer buttons with their captions and
' dialog results, picks an icon and a system sound from the MessageBoxIcon value, and shows or
' hides an optional checkbox. When the form loads, it copies the owner's icon and plays the sound.
' After the dialog closes, the caller reads the checkbox through IsOptionChecked.
Imports System.Media

Public NotInheritable Class MessageDialog

    ''' <summary>
    ''' These are logical slots that SetButtonDisplay fills with designer buttons. Slots beyond the
    ''' requested button count stay Nothing.
    ''' </summary>
    Private btnFirst As System.Windows.Forms.Button
    Private btnSecond As System.Windows.Forms.Button
    Private btnThird As System.Windows.Forms.Button
    ''' <summary>
    ''' Chosen by the constructor and played on Load; Nothing means no sound.
    ''' </summary>
    Private BeepSound As System.Media.SystemSound

    Public Sub New(ByVal message As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icons As MessageBoxIcon, ByVal visibleDoNotShowCautionMessageMode As Boolean)
        InitializeComponent()
        ' Set right after InitializeComponent so that child controls which inherit the form font
        ' use the system message-box font.
        Me.Font = SystemFonts.MessageBoxFont

        ' Clears the margins and padding of the three layout panels so they sit edge to edge.
        Me.tblMainLayoutPanel.Margin = New Padding(0)
        Me.tblMainLayoutPanel.Padding = New Padding(0)
        Me.tblButton.Margin = New Padding(0)
        Me.tblButton.Padding = New Padding(0)
        Me.tblMessage.Margin = New Padding(0)
        Me.tblMessage.Padding = New Padding(0)

        Me.lblMessage.Text = message
        Me.Text = caption

        ' Each case calls SetButtonDisplay before it assigns captions, because that call decides
        ' which designer button each slot refers to. A value not listed here leaves every slot
        ' unset.
        Select Case buttons
            Case MessageBoxButtons.AbortRetryIgnore
                SetButtonDisplay(3)
                Me.btnFirst.Text = "中止(&A)"
                Me.btnSecond.Text = "再試行(&R)"
                Me.btnThird.Text = "無視(&I)"
                Me.btnFirst.DialogResult = DialogResult.Abort
                Me.btnSecond.DialogResult = DialogResult.Retry
                Me.btnThird.DialogResult = DialogResult.Ignore
                Me.AcceptButton = Me.btnFirst
            Case MessageBoxButtons.OK
                ' With one button, the OK caption lands on btnCancel, which is the only visible
                ' button.
                SetButtonDisplay(1)
                Me.btnFirst.Text = "OK(&K)"
                Me.btnFirst.DialogResult = DialogResult.OK
                Me.AcceptButton = Me.btnFirst
            Case MessageBoxButtons.OKCancel
                SetButtonDisplay(2)
                Me.btnFirst.Text = "OK(&K)"
                Me.btnSecond.Text = "キャンセル(&C)"
                Me.btnFirst.DialogResult = DialogResult.OK
                Me.btnSecond.DialogResult = DialogResult.Cancel
                Me.AcceptButton = Me.btnFirst
                Me.CancelButton = Me.btnSecond
            Case MessageBoxButtons.RetryCancel
                SetButtonDisplay(2)
                Me.btnFirst.Text = "再試行(&R)"
                Me.btnSecond.Text = "キャンセル(&C)"
                Me.btnFirst.DialogResult = DialogResult.Retry
                Me.btnSecond.DialogResult = DialogResult.Cancel
                Me.AcceptButton = Me.btnFirst
                Me.CancelButton = Me.btnSecond
            Case MessageBoxButtons.YesNo
                SetButtonDisplay(2)
                Me.btnFirst.Text = "はい(&Y)"
                Me.btnSecond.Text = "いいえ(&N)"
                Me.btnFirst.DialogResult = DialogResult.Yes
                Me.btnSecond.DialogResult = DialogResult.No
                Me.AcceptButton = Me.btnFirst
                Me.CancelButton = Me.btnSecond
                ' The icon switch below assigns BeepSound in every branch, so this sound is
                ' replaced and the icon alone decides what plays.
                Me.BeepSound = SystemSounds.Asterisk
            Case MessageBoxButtons.YesNoCancel
                SetButtonDisplay(3)
                Me.btnFirst.Text = "はい(&Y)"
                Me.btnSecond.Text = "いいえ(&N)"
                Me.btnThird.Text = "キャンセル(&C)"
                Me.btnFirst.DialogResult = DialogResult.Yes
                Me.btnSecond.DialogResult = DialogResult.No
                Me.btnThird.DialogResult = DialogResult.Cancel
                Me.AcceptButton = Me.btnFirst
                ' With YesNoCancel, Escape triggers the third button rather than the second.
                Me.CancelButton = Me.btnThird
        End Select

        Select Case icons
            Case MessageBoxIcon.Information
                Me.pbxImage.Image = SystemIcons.Information.ToBitmap()
                Me.BeepSound = SystemSounds.Asterisk
            Case MessageBoxIcon.Question
                Me.pbxImage.Image = SystemIcons.Question.ToBitmap()
                Me.BeepSound = SystemSounds.Question
            Case MessageBoxIcon.Exclamation
                Me.pbxImage.Image = SystemIcons.Exclamation.ToBitmap()
                Me.BeepSound = SystemSounds.Exclamation
            Case MessageBoxIcon.Error
                Me.pbxImage.Image = SystemIcons.Error.ToBitmap()
                Me.BeepSound = SystemSounds.Beep
            Case Else
                ' Without an icon, the picture box stays as an empty 20-pixel column with no
                ' margin, and no sound plays.
                Me.pbxImage.Image = Nothing
                Me.pbxImage.Margin = New Padding(0)
                Me.pbxImage.Width = 20
                Me.BeepSound = Nothing
        End Select

        ' Hidden unless the caller asks for it; IsOptionChecked returns the Checked state either
        ' way.
        Me.chkDoNotShowCautionMessage.Visible = visibleDoNotShowCautionMessageMode
    End Sub

    ''' <summary>
    ''' このメッセージボックスの確認メッセージを再度表示する表示をチェックされているかを調べる。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsOptionChecked() As Boolean
        ' Read this after ShowDialog returns to learn what the user chose.
        Return Me.chkDoNotShowCautionMessage.Checked
    End Function

    Private Sub MessageDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Owner is set only when the dialog was shown with an owner form; otherwise the form keeps
        ' its own icon.
        If Me.Owner IsNot Nothing Then
            Me.Icon = Me.Owner.Icon
        End If

        ' The sound plays on Load, just before the form first appears.
        If Me.BeepSound IsNot Nothing Then
            Me.BeepSound.Play()
        End If

    End Sub

    ''' <summary>
    ''' 表示するボタンの数に応じて、ボタンの表示と割り当てを設定する。
    ''' </summary>
    ''' <param name="buttonCounter">表示するボタンの数</param>
    ''' <remarks></remarks>
    Private Sub SetButtonDisplay(ByVal buttonCounter As Integer)

        ' Slots are filled from the end of the designer buttons. One button uses btnCancel, two
        ' use btnNo then btnCancel, and three use btnYes, btnNo and btnCancel, whatever captions
        ' the constructor later sets. Any count other than 1 to 3 changes nothing.
        Select Case buttonCounter
            Case 1
                Me.btnYes.Visible = False
                Me.btnNo.Visible = False
                Me.btnCancel.Visible = True
                Me.btnFirst = Me.btnCancel
                Me.btnSecond = Nothing
                Me.btnThird = Nothing
            Case 2
                Me.btnYes.Visible = False
                Me.btnNo.Visible = True
                Me.btnCancel.Visible = True
                Me.btnFirst = Me.btnNo
                Me.btnSecond = Me.btnCancel
                Me.btnThird = Nothing
            Case 3
                Me.btnYes.Visible = True
                Me.btnNo.Visible = True
                Me.btnCancel.Visible = True
                Me.btnFirst = Me.btnYes
                Me.btnSecond = Me.btnNo
                Me.btnThird = Me.btnCancel
        End Select

    End Sub

End Class
