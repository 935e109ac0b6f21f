<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccount
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccount))
        Me.grpAccount = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAccount = New System.Windows.Forms.TextBox()
        Me.AccountMstBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DS01 = New gCalCommon.DS01()
        Me.txtCalenderID = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.grpReminder = New System.Windows.Forms.GroupBox()
        Me.chkReminder = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTime = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbUnit = New System.Windows.Forms.ComboBox()
        Me.cmbMethod = New System.Windows.Forms.ComboBox()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.cmdRe = New System.Windows.Forms.Button()
        Me.DS011 = New gCalCommon.DS01()
        Me.grpAccount.SuspendLayout()
        CType(Me.AccountMstBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DS01, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReminder.SuspendLayout()
        CType(Me.DS011, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpAccount
        '
        Me.grpAccount.Controls.Add(Me.Label3)
        Me.grpAccount.Controls.Add(Me.Label2)
        Me.grpAccount.Controls.Add(Me.Label1)
        Me.grpAccount.Controls.Add(Me.txtAccount)
        Me.grpAccount.Controls.Add(Me.txtCalenderID)
        Me.grpAccount.Controls.Add(Me.txtPassword)
        Me.grpAccount.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpAccount.ForeColor = System.Drawing.Color.Blue
        Me.grpAccount.Location = New System.Drawing.Point(12, 12)
        Me.grpAccount.Name = "grpAccount"
        Me.grpAccount.Size = New System.Drawing.Size(460, 110)
        Me.grpAccount.TabIndex = 0
        Me.grpAccount.TabStop = False
        Me.grpAccount.Text = "Googleアカウント"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(9, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 15)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "パスワード"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 15)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "カレンダーID"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 15)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "アカウント"
        '
        'txtAccount
        '
        Me.txtAccount.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AccountMstBindingSource, "AccountID", True))
        Me.txtAccount.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAccount.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtAccount.Location = New System.Drawing.Point(85, 24)
        Me.txtAccount.MaxLength = 255
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAccount.Size = New System.Drawing.Size(353, 22)
        Me.txtAccount.TabIndex = 0
        '
        'AccountMstBindingSource
        '
        Me.AccountMstBindingSource.DataMember = "AccountMst"
        Me.AccountMstBindingSource.DataSource = Me.DS01
        '
        'DS01
        '
        Me.DS01.DataSetName = "DS01"
        Me.DS01.EnforceConstraints = False
        Me.DS01.Locale = New System.Globalization.CultureInfo("ja-JP")
        Me.DS01.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'txtCalenderID
        '
        Me.txtCalenderID.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AccountMstBindingSource, "CalenderID", True))
        Me.txtCalenderID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCalenderID.Location = New System.Drawing.Point(85, 80)
        Me.txtCalenderID.MaxLength = 100
        Me.txtCalenderID.Name = "txtCalenderID"
        Me.txtCalenderID.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCalenderID.Size = New System.Drawing.Size(353, 22)
        Me.txtCalenderID.TabIndex = 2
        '
        'txtPassword
        '
        Me.txtPassword.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AccountMstBindingSource, "AccountPass", True))
        Me.txtPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(85, 52)
        Me.txtPassword.MaxLength = 50
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPassword.Size = New System.Drawing.Size(353, 22)
        Me.txtPassword.TabIndex = 1
        '
        'grpReminder
        '
        Me.grpReminder.Controls.Add(Me.chkReminder)
        Me.grpReminder.Controls.Add(Me.Label6)
        Me.grpReminder.Controls.Add(Me.Label5)
        Me.grpReminder.Controls.Add(Me.txtTime)
        Me.grpReminder.Controls.Add(Me.Label4)
        Me.grpReminder.Controls.Add(Me.cmbUnit)
        Me.grpReminder.Controls.Add(Me.cmbMethod)
        Me.grpReminder.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpReminder.ForeColor = System.Drawing.Color.Blue
        Me.grpReminder.Location = New System.Drawing.Point(12, 128)
        Me.grpReminder.Name = "grpReminder"
        Me.grpReminder.Size = New System.Drawing.Size(461, 88)
        Me.grpReminder.TabIndex = 1
        Me.grpReminder.TabStop = False
        Me.grpReminder.Text = "Googleカレンダーお知らせ設定"
        '
        'chkReminder
        '
        Me.chkReminder.AutoSize = True
        Me.chkReminder.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.AccountMstBindingSource, "RemFg", True))
        Me.chkReminder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReminder.Location = New System.Drawing.Point(19, 23)
        Me.chkReminder.Name = "chkReminder"
        Me.chkReminder.Size = New System.Drawing.Size(80, 19)
        Me.chkReminder.TabIndex = 3
        Me.chkReminder.Text = "使用する"
        Me.chkReminder.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(210, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 15)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "時間"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(16, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "通知手段"
        '
        'txtTime
        '
        Me.txtTime.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AccountMstBindingSource, "RemTime", True))
        Me.txtTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTime.Location = New System.Drawing.Point(254, 52)
        Me.txtTime.MaxLength = 5
        Me.txtTime.Name = "txtTime"
        Me.txtTime.Size = New System.Drawing.Size(47, 22)
        Me.txtTime.TabIndex = 5
        Me.txtTime.WordWrap = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(365, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "前にお知らせ"
        '
        'cmbUnit
        '
        Me.cmbUnit.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.AccountMstBindingSource, "RemUnit", True))
        Me.cmbUnit.DisplayMember = "value"
        Me.cmbUnit.FormattingEnabled = True
        Me.cmbUnit.Location = New System.Drawing.Point(307, 51)
        Me.cmbUnit.Name = "cmbUnit"
        Me.cmbUnit.Size = New System.Drawing.Size(58, 23)
        Me.cmbUnit.TabIndex = 6
        Me.cmbUnit.ValueMember = "value"
        '
        'cmbMethod
        '
        Me.cmbMethod.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.AccountMstBindingSource, "RemMethod", True))
        Me.cmbMethod.DisplayMember = "value"
        Me.cmbMethod.FormattingEnabled = True
        Me.cmbMethod.Location = New System.Drawing.Point(89, 51)
        Me.cmbMethod.Name = "cmbMethod"
        Me.cmbMethod.Size = New System.Drawing.Size(102, 23)
        Me.cmbMethod.TabIndex = 4
        Me.cmbMethod.ValueMember = "value"
        '
        'cmdUp
        '
        Me.cmdUp.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdUp.Location = New System.Drawing.Point(296, 225)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(85, 38)
        Me.cmdUp.TabIndex = 8
        Me.cmdUp.Text = "更新"
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'cmdRe
        '
        Me.cmdRe.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdRe.Location = New System.Drawing.Point(387, 225)
        Me.cmdRe.Name = "cmdRe"
        Me.cmdRe.Size = New System.Drawing.Size(85, 38)
        Me.cmdRe.TabIndex = 9
        Me.cmdRe.Text = "戻る"
        Me.cmdRe.UseVisualStyleBackColor = True
        '
        'DS011
        '
        Me.DS011.DataSetName = "DS01"
        Me.DS011.Locale = New System.Globalization.CultureInfo("ja-JP")
        Me.DS011.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'frmAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(488, 273)
        Me.Controls.Add(Me.cmdRe)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.grpReminder)
        Me.Controls.Add(Me.grpAccount)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(504, 311)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(504, 311)
        Me.Name = "frmAccount"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "@dream-Googleアカウント情報設定"
        Me.grpAccount.ResumeLayout(False)
        Me.grpAccount.PerformLayout()
        CType(Me.AccountMstBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DS01, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReminder.ResumeLayout(False)
        Me.grpReminder.PerformLayout()
        CType(Me.DS011, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpAccount As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAccount As System.Windows.Forms.TextBox
    Friend WithEvents txtCalenderID As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents grpReminder As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTime As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbUnit As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMethod As System.Windows.Forms.ComboBox
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents cmdRe As System.Windows.Forms.Button
    Friend WithEvents AccountMstBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DS01 As gCalCommon.DS01
    Friend WithEvents chkReminder As System.Windows.Forms.CheckBox
    Friend WithEvents DS011 As gCalCommon.DS01
End Class
