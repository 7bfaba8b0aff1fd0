Partial NotInheritable Class MessageDialog
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer = Nothing

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMessage = New System.Windows.Forms.Label
        Me.tblMainLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.tblMessage = New System.Windows.Forms.TableLayoutPanel
        Me.pbxImage = New System.Windows.Forms.PictureBox
        Me.tblButton = New System.Windows.Forms.TableLayoutPanel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnNo = New System.Windows.Forms.Button
        Me.btnYes = New System.Windows.Forms.Button
        Me.chkDoNotShowCautionMessage = New System.Windows.Forms.CheckBox
        Me.tblMainLayoutPanel.SuspendLayout()
        Me.tblMessage.SuspendLayout()
        CType(Me.pbxImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMessage.Location = New System.Drawing.Point(62, 15)
        Me.lblMessage.Margin = New System.Windows.Forms.Padding(0, 15, 15, 15)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(511, 36)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "lblMassage"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tblMainLayoutPanel
        '
        Me.tblMainLayoutPanel.AutoSize = True
        Me.tblMainLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblMainLayoutPanel.ColumnCount = 1
        Me.tblMainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblMainLayoutPanel.Controls.Add(Me.tblMessage, 0, 0)
        Me.tblMainLayoutPanel.Controls.Add(Me.tblButton, 0, 1)
        Me.tblMainLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblMainLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.tblMainLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.tblMainLayoutPanel.Name = "tblMainLayoutPanel"
        Me.tblMainLayoutPanel.RowCount = 2
        Me.tblMainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tblMainLayoutPanel.Size = New System.Drawing.Size(594, 122)
        Me.tblMainLayoutPanel.TabIndex = 0
        '
        'tblMessage
        '
        Me.tblMessage.AutoSize = True
        Me.tblMessage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblMessage.ColumnCount = 2
        Me.tblMessage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblMessage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblMessage.Controls.Add(Me.lblMessage, 1, 0)
        Me.tblMessage.Controls.Add(Me.pbxImage, 0, 0)
        Me.tblMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblMessage.Location = New System.Drawing.Point(3, 3)
        Me.tblMessage.Name = "tblMessage"
        Me.tblMessage.RowCount = 1
        Me.tblMessage.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblMessage.Size = New System.Drawing.Size(588, 66)
        Me.tblMessage.TabIndex = 1
        '
        'pbxImage
        '
        Me.pbxImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxImage.Location = New System.Drawing.Point(15, 15)
        Me.pbxImage.Margin = New System.Windows.Forms.Padding(15)
        Me.pbxImage.Name = "pbxImage"
        Me.pbxImage.Size = New System.Drawing.Size(32, 36)
        Me.pbxImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxImage.TabIndex = 6
        Me.pbxImage.TabStop = False
        '
        'tblButton
        '
        Me.tblButton.AutoSize = True
        Me.tblButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblButton.BackColor = System.Drawing.SystemColors.Control
        Me.tblButton.ColumnCount = 4
        Me.tblButton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblButton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblButton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblButton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblButton.Controls.Add(Me.btnCancel, 3, 0)
        Me.tblButton.Controls.Add(Me.btnNo, 2, 0)
        Me.tblButton.Controls.Add(Me.btnYes, 1, 0)
        Me.tblButton.Controls.Add(Me.chkDoNotShowCautionMessage, 0, 0)
        Me.tblButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblButton.Location = New System.Drawing.Point(3, 75)
        Me.tblButton.Name = "tblButton"
        Me.tblButton.RowCount = 1
        Me.tblButton.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblButton.Size = New System.Drawing.Size(588, 44)
        Me.tblButton.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.Location = New System.Drawing.Point(486, 12)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 12, 12, 12)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 25)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'btnNo
        '
        Me.btnNo.AutoSize = True
        Me.btnNo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNo.Location = New System.Drawing.Point(390, 12)
        Me.btnNo.Margin = New System.Windows.Forms.Padding(3, 12, 3, 12)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(90, 25)
        Me.btnNo.TabIndex = 2
        Me.btnNo.Text = "No"
        '
        'btnYes
        '
        Me.btnYes.AutoSize = True
        Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnYes.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnYes.Location = New System.Drawing.Point(294, 12)
        Me.btnYes.Margin = New System.Windows.Forms.Padding(3, 12, 3, 12)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(90, 25)
        Me.btnYes.TabIndex = 1
        Me.btnYes.Text = "Yes"
        '
        'chkDoNotShowCautionMessage
        '
        Me.chkDoNotShowCautionMessage.AutoSize = True
        Me.chkDoNotShowCautionMessage.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDoNotShowCautionMessage.Location = New System.Drawing.Point(20, 6)
        Me.chkDoNotShowCautionMessage.Margin = New System.Windows.Forms.Padding(20, 6, 15, 3)
        Me.chkDoNotShowCautionMessage.Name = "chkDoNotShowCautionMessage"
        Me.chkDoNotShowCautionMessage.Size = New System.Drawing.Size(215, 40)
        Me.chkDoNotShowCautionMessage.TabIndex = 0
        Me.chkDoNotShowCautionMessage.Text = "次から表示しない(&X)"
        Me.chkDoNotShowCautionMessage.UseVisualStyleBackColor = True
        '
        'MessageDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(594, 122)
        Me.ControlBox = False
        Me.Controls.Add(Me.tblMainLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MessageBoxEx"
        Me.tblMainLayoutPanel.ResumeLayout(False)
        Me.tblMainLayoutPanel.PerformLayout()
        Me.tblMessage.ResumeLayout(False)
        Me.tblMessage.PerformLayout()
        CType(Me.pbxImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblButton.ResumeLayout(False)
        Me.tblButton.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private lblMessage As System.Windows.Forms.Label
    Private tblMainLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Private tblMessage As System.Windows.Forms.TableLayoutPanel
    Private pbxImage As System.Windows.Forms.PictureBox
    Private tblButton As System.Windows.Forms.TableLayoutPanel
    Private btnCancel As System.Windows.Forms.Button
    Private btnNo As System.Windows.Forms.Button
    Private btnYes As System.Windows.Forms.Button
    Private chkDoNotShowCautionMessage As System.Windows.Forms.CheckBox
End Class
