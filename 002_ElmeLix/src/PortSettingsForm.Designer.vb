Partial Class PortSettingsForm
    Inherits System.Windows.Forms.Form

    '窗体重写 Dispose，以清理组件列表。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Me.components IsNot Nothing Then Me.components.Dispose()
        End If

        MyBase.Dispose(disposing)
    End Sub

    '必需 Windows 窗体设计器
    Private components As System.ComponentModel.IContainer = Nothing

    Private btnOK As System.Windows.Forms.Button
    Private btnCancel As System.Windows.Forms.Button
    Private tblSetting As System.Windows.Forms.TableLayoutPanel
    Private lblPortNo As System.Windows.Forms.Label
    Private cbxPort As System.Windows.Forms.ComboBox
    Private lblModemType As System.Windows.Forms.Label
    Private lblDialMode As System.Windows.Forms.Label
    Private tblModemType As System.Windows.Forms.TableLayoutPanel
    Private WithEvents radioModem2 As System.Windows.Forms.RadioButton
    Private radioModem1 As System.Windows.Forms.RadioButton
    Private tblDialMode As System.Windows.Forms.TableLayoutPanel
    Private radioDialModePulse As System.Windows.Forms.RadioButton
    Private radioDialModeTone As System.Windows.Forms.RadioButton
    Private cbxBaud As System.Windows.Forms.ComboBox
    Private lblBaudRate As System.Windows.Forms.Label

    '注意: 以下代码过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改过程。
    '不要使用代码编辑器修改它。
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tblSetting = New System.Windows.Forms.TableLayoutPanel
        Me.tblDialMode = New System.Windows.Forms.TableLayoutPanel
        Me.radioDialModePulse = New System.Windows.Forms.RadioButton
        Me.radioDialModeTone = New System.Windows.Forms.RadioButton
        Me.lblPortNo = New System.Windows.Forms.Label
        Me.cbxPort = New System.Windows.Forms.ComboBox
        Me.lblModemType = New System.Windows.Forms.Label
        Me.lblDialMode = New System.Windows.Forms.Label
        Me.tblModemType = New System.Windows.Forms.TableLayoutPanel
        Me.radioModem2 = New System.Windows.Forms.RadioButton
        Me.radioModem1 = New System.Windows.Forms.RadioButton
        Me.lblBaudRate = New System.Windows.Forms.Label
        Me.cbxBaud = New System.Windows.Forms.ComboBox
        Me.tblSetting.SuspendLayout()
        Me.tblDialMode.SuspendLayout()
        Me.tblModemType.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(146, 145)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 25)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(242, 145)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 25)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'tblSetting
        '
        Me.tblSetting.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tblSetting.ColumnCount = 2
        Me.tblSetting.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblSetting.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblSetting.Controls.Add(Me.cbxBaud, 1, 1)
        Me.tblSetting.Controls.Add(Me.lblBaudRate, 0, 1)
        Me.tblSetting.Controls.Add(Me.tblDialMode, 1, 3)
        Me.tblSetting.Controls.Add(Me.lblPortNo, 0, 0)
        Me.tblSetting.Controls.Add(Me.cbxPort, 1, 0)
        Me.tblSetting.Controls.Add(Me.lblModemType, 0, 2)
        Me.tblSetting.Controls.Add(Me.lblDialMode, 0, 3)
        Me.tblSetting.Controls.Add(Me.tblModemType, 1, 2)
        Me.tblSetting.Location = New System.Drawing.Point(12, 12)
        Me.tblSetting.Name = "tblSetting"
        Me.tblSetting.RowCount = 4
        Me.tblSetting.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tblSetting.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tblSetting.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tblSetting.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tblSetting.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblSetting.Size = New System.Drawing.Size(320, 122)
        Me.tblSetting.TabIndex = 0
        '
        'tblDialMode
        '
        Me.tblDialMode.AutoSize = True
        Me.tblDialMode.ColumnCount = 2
        Me.tblDialMode.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblDialMode.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblDialMode.Controls.Add(Me.radioDialModePulse, 1, 0)
        Me.tblDialMode.Controls.Add(Me.radioDialModeTone, 0, 0)
        Me.tblDialMode.Dock = System.Windows.Forms.DockStyle.Left
        Me.tblDialMode.Location = New System.Drawing.Point(80, 93)
        Me.tblDialMode.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.tblDialMode.Name = "tblDialMode"
        Me.tblDialMode.RowCount = 1
        Me.tblDialMode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblDialMode.Size = New System.Drawing.Size(120, 26)
        Me.tblDialMode.TabIndex = 7
        '
        'radioDialModePulse
        '
        Me.radioDialModePulse.AutoSize = True
        Me.radioDialModePulse.Dock = System.Windows.Forms.DockStyle.Left
        Me.radioDialModePulse.Location = New System.Drawing.Point(62, 3)
        Me.radioDialModePulse.Margin = New System.Windows.Forms.Padding(3, 3, 6, 3)
        Me.radioDialModePulse.Name = "radioDialModePulse"
        Me.radioDialModePulse.Size = New System.Drawing.Size(52, 20)
        Me.radioDialModePulse.TabIndex = 1
        Me.radioDialModePulse.Text = "Pulse"
        Me.radioDialModePulse.UseVisualStyleBackColor = True
        '
        'radioDialModeTone
        '
        Me.radioDialModeTone.AutoSize = True
        Me.radioDialModeTone.Checked = True
        Me.radioDialModeTone.Dock = System.Windows.Forms.DockStyle.Left
        Me.radioDialModeTone.Location = New System.Drawing.Point(3, 3)
        Me.radioDialModeTone.Margin = New System.Windows.Forms.Padding(3, 3, 6, 3)
        Me.radioDialModeTone.Name = "radioDialModeTone"
        Me.radioDialModeTone.Size = New System.Drawing.Size(50, 20)
        Me.radioDialModeTone.TabIndex = 0
        Me.radioDialModeTone.TabStop = True
        Me.radioDialModeTone.Text = "Tone"
        Me.radioDialModeTone.UseVisualStyleBackColor = True
        '
        'lblPortNo
        '
        Me.lblPortNo.AutoSize = True
        Me.lblPortNo.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPortNo.Location = New System.Drawing.Point(3, 0)
        Me.lblPortNo.Name = "lblPortNo"
        Me.lblPortNo.Size = New System.Drawing.Size(39, 30)
        Me.lblPortNo.TabIndex = 0
        Me.lblPortNo.Text = "Port"
        Me.lblPortNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxPort
        '
        Me.cbxPort.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPort.Location = New System.Drawing.Point(83, 5)
        Me.cbxPort.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.cbxPort.MaxDropDownItems = 20
        Me.cbxPort.Name = "cbxPort"
        Me.cbxPort.Size = New System.Drawing.Size(100, 20)
        Me.cbxPort.TabIndex = 1
        '
        'lblModemType
        '
        Me.lblModemType.AutoSize = True
        Me.lblModemType.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblModemType.Location = New System.Drawing.Point(3, 60)
        Me.lblModemType.Name = "lblModemType"
        Me.lblModemType.Size = New System.Drawing.Size(74, 30)
        Me.lblModemType.TabIndex = 4
        Me.lblModemType.Text = "Modem Type"
        Me.lblModemType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDialMode
        '
        Me.lblDialMode.AutoSize = True
        Me.lblDialMode.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDialMode.Location = New System.Drawing.Point(3, 90)
        Me.lblDialMode.Name = "lblDialMode"
        Me.lblDialMode.Size = New System.Drawing.Size(59, 32)
        Me.lblDialMode.TabIndex = 6
        Me.lblDialMode.Text = "Dial Mode"
        Me.lblDialMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tblModemType
        '
        Me.tblModemType.AutoSize = True
        Me.tblModemType.ColumnCount = 2
        Me.tblModemType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblModemType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblModemType.Controls.Add(Me.radioModem2, 1, 0)
        Me.tblModemType.Controls.Add(Me.radioModem1, 0, 0)
        Me.tblModemType.Dock = System.Windows.Forms.DockStyle.Left
        Me.tblModemType.Location = New System.Drawing.Point(80, 63)
        Me.tblModemType.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.tblModemType.Name = "tblModemType"
        Me.tblModemType.RowCount = 1
        Me.tblModemType.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblModemType.Size = New System.Drawing.Size(196, 24)
        Me.tblModemType.TabIndex = 5
        '
        'radioModem2
        '
        Me.radioModem2.AutoSize = True
        Me.radioModem2.Dock = System.Windows.Forms.DockStyle.Left
        Me.radioModem2.Location = New System.Drawing.Point(88, 3)
        Me.radioModem2.Margin = New System.Windows.Forms.Padding(3, 3, 6, 3)
        Me.radioModem2.Name = "radioModem2"
        Me.radioModem2.Size = New System.Drawing.Size(102, 18)
        Me.radioModem2.TabIndex = 1
        Me.radioModem2.Text = "Non-Standard"
        Me.radioModem2.UseVisualStyleBackColor = True
        '
        'radioModem1
        '
        Me.radioModem1.AutoSize = True
        Me.radioModem1.Checked = True
        Me.radioModem1.Dock = System.Windows.Forms.DockStyle.Left
        Me.radioModem1.Location = New System.Drawing.Point(3, 3)
        Me.radioModem1.Margin = New System.Windows.Forms.Padding(3, 3, 6, 3)
        Me.radioModem1.Name = "radioModem1"
        Me.radioModem1.Size = New System.Drawing.Size(76, 18)
        Me.radioModem1.TabIndex = 0
        Me.radioModem1.TabStop = True
        Me.radioModem1.Text = "Standard"
        Me.radioModem1.UseVisualStyleBackColor = True
        '
        'lblBaudRate
        '
        Me.lblBaudRate.AutoSize = True
        Me.lblBaudRate.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblBaudRate.Location = New System.Drawing.Point(3, 30)
        Me.lblBaudRate.Name = "lblBaudRate"
        Me.lblBaudRate.Size = New System.Drawing.Size(59, 30)
        Me.lblBaudRate.TabIndex = 2
        Me.lblBaudRate.Text = "Baud Rate"
        Me.lblBaudRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxBaud
        '
        Me.cbxBaud.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbxBaud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxBaud.Location = New System.Drawing.Point(83, 35)
        Me.cbxBaud.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.cbxBaud.MaxDropDownItems = 20
        Me.cbxBaud.Name = "cbxBaud"
        Me.cbxBaud.Size = New System.Drawing.Size(100, 20)
        Me.cbxBaud.TabIndex = 3
        '
        'PortSettingsForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(344, 182)
        Me.ControlBox = False
        Me.Controls.Add(Me.tblSetting)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSerialPortConfig"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Serial Port Configuration"
        Me.tblSetting.ResumeLayout(False)
        Me.tblSetting.PerformLayout()
        Me.tblDialMode.ResumeLayout(False)
        Me.tblDialMode.PerformLayout()
        Me.tblModemType.ResumeLayout(False)
        Me.tblModemType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
