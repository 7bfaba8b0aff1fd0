Partial Class ItemEditForm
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
    Private txtName As System.Windows.Forms.TextBox
    Private lblName As System.Windows.Forms.Label
    Private tblSetting As System.Windows.Forms.TableLayoutPanel
    Private lblTelLev2 As System.Windows.Forms.Label
    Private rbLvl2 As System.Windows.Forms.RadioButton
    Private rbLvl1 As System.Windows.Forms.RadioButton

    '注意: 以下代码过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改过程。
    '不要使用代码编辑器修改它。
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.lblTelLev2 = New System.Windows.Forms.Label
        Me.rbLvl1 = New System.Windows.Forms.RadioButton
        Me.rbLvl2 = New System.Windows.Forms.RadioButton
        Me.tblSetting = New System.Windows.Forms.TableLayoutPanel
        Me.tblSetting.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(176, 75)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 25)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(272, 75)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 25)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'txtName
        '
        Me.tblSetting.SetColumnSpan(Me.txtName, 2)
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(90, 3)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(263, 19)
        Me.txtName.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblName.Location = New System.Drawing.Point(3, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(81, 25)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Callee Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTelLev2
        '
        Me.lblTelLev2.AutoSize = True
        Me.lblTelLev2.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTelLev2.Location = New System.Drawing.Point(3, 25)
        Me.lblTelLev2.Name = "lblTelLev2"
        Me.lblTelLev2.Size = New System.Drawing.Size(63, 25)
        Me.lblTelLev2.TabIndex = 2
        Me.lblTelLev2.Text = "Telescope"
        Me.lblTelLev2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbLvl1
        '
        Me.rbLvl1.AutoSize = True
        Me.rbLvl1.Checked = True
        Me.rbLvl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbLvl1.Location = New System.Drawing.Point(90, 28)
        Me.rbLvl1.Margin = New System.Windows.Forms.Padding(3, 3, 6, 3)
        Me.rbLvl1.Name = "rbLvl1"
        Me.rbLvl1.Size = New System.Drawing.Size(47, 19)
        Me.rbLvl1.TabIndex = 3
        Me.rbLvl1.TabStop = True
        Me.rbLvl1.Text = "Lvl 1"
        Me.rbLvl1.UseVisualStyleBackColor = True
        '
        'rbLvl2
        '
        Me.rbLvl2.AutoSize = True
        Me.rbLvl2.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbLvl2.Location = New System.Drawing.Point(146, 28)
        Me.rbLvl2.Margin = New System.Windows.Forms.Padding(3, 3, 6, 3)
        Me.rbLvl2.Name = "rbLvl2"
        Me.rbLvl2.Size = New System.Drawing.Size(90, 19)
        Me.rbLvl2.TabIndex = 4
        Me.rbLvl2.Text = "Lvl 2 Foward"
        Me.rbLvl2.UseVisualStyleBackColor = True
        '
        'tblSetting
        '
        Me.tblSetting.ColumnCount = 3
        Me.tblSetting.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblSetting.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblSetting.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tblSetting.Controls.Add(Me.lblTelLev2, 0, 1)
        Me.tblSetting.Controls.Add(Me.txtName, 1, 0)
        Me.tblSetting.Controls.Add(Me.rbLvl2, 2, 1)
        Me.tblSetting.Controls.Add(Me.lblName, 0, 0)
        Me.tblSetting.Controls.Add(Me.rbLvl1, 1, 1)
        Me.tblSetting.Location = New System.Drawing.Point(12, 12)
        Me.tblSetting.Name = "tblSetting"
        Me.tblSetting.RowCount = 2
        Me.tblSetting.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tblSetting.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tblSetting.Size = New System.Drawing.Size(350, 50)
        Me.tblSetting.TabIndex = 0
        '
        'ItemEditForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(374, 112)
        Me.ControlBox = False
        Me.Controls.Add(Me.tblSetting)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConntactConfig"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contact Configuration Setting"
        Me.tblSetting.ResumeLayout(False)
        Me.tblSetting.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
