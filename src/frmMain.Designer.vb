<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsddbFile = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmiEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsddbData = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmiAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiUpd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.grdAccount = New System.Windows.Forms.DataGridView()
        Me.YukoFg = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.AccountID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AccountPass = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CalenderID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RemFg = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.RemMethod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RemTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RemUnit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DivideNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AccountMstBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DS01 = New gCalCommon.DS01()
        Me.cmdSynchro = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblUpddt = New System.Windows.Forms.Label()
        Me.YMNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BnpiYmText = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.grdAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AccountMstBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DS01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YMNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.YMNavigator.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsddbFile, Me.tsddbData})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(410, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsddbFile
        '
        Me.tsddbFile.AutoToolTip = False
        Me.tsddbFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsddbFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiEnd})
        Me.tsddbFile.Image = CType(resources.GetObject("tsddbFile.Image"), System.Drawing.Image)
        Me.tsddbFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbFile.Name = "tsddbFile"
        Me.tsddbFile.Size = New System.Drawing.Size(65, 22)
        Me.tsddbFile.Text = "ファイル"
        '
        'tsmiEnd
        '
        Me.tsmiEnd.Name = "tsmiEnd"
        Me.tsmiEnd.Size = New System.Drawing.Size(98, 22)
        Me.tsmiEnd.Text = "終了"
        '
        'tsddbData
        '
        Me.tsddbData.AutoToolTip = False
        Me.tsddbData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsddbData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAdd, Me.tsmiUpd, Me.tsmiDel})
        Me.tsddbData.Image = CType(resources.GetObject("tsddbData.Image"), System.Drawing.Image)
        Me.tsddbData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbData.Name = "tsddbData"
        Me.tsddbData.Size = New System.Drawing.Size(54, 22)
        Me.tsddbData.Text = "データ"
        '
        'tsmiAdd
        '
        Me.tsmiAdd.Name = "tsmiAdd"
        Me.tsmiAdd.Size = New System.Drawing.Size(164, 22)
        Me.tsmiAdd.Text = "アカウントの登録"
        '
        'tsmiUpd
        '
        Me.tsmiUpd.Name = "tsmiUpd"
        Me.tsmiUpd.Size = New System.Drawing.Size(164, 22)
        Me.tsmiUpd.Text = "アカウントの編集"
        '
        'tsmiDel
        '
        Me.tsmiDel.Name = "tsmiDel"
        Me.tsmiDel.Size = New System.Drawing.Size(164, 22)
        Me.tsmiDel.Text = "アカウントの削除"
        '
        'grdAccount
        '
        Me.grdAccount.AllowUserToAddRows = False
        Me.grdAccount.AllowUserToDeleteRows = False
        Me.grdAccount.AllowUserToResizeColumns = False
        Me.grdAccount.AllowUserToResizeRows = False
        Me.grdAccount.AutoGenerateColumns = False
        Me.grdAccount.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdAccount.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.grdAccount.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAccount.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.YukoFg, Me.AccountID, Me.AccountPass, Me.CalenderID, Me.RemFg, Me.RemMethod, Me.RemTime, Me.RemUnit, Me.DivideNo})
        Me.grdAccount.DataSource = Me.AccountMstBindingSource
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdAccount.DefaultCellStyle = DataGridViewCellStyle8
        Me.grdAccount.Location = New System.Drawing.Point(14, 116)
        Me.grdAccount.MultiSelect = False
        Me.grdAccount.Name = "grdAccount"
        Me.grdAccount.RowHeadersVisible = False
        Me.grdAccount.RowTemplate.Height = 21
        Me.grdAccount.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdAccount.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdAccount.Size = New System.Drawing.Size(384, 194)
        Me.grdAccount.TabIndex = 1
        '
        'YukoFg
        '
        Me.YukoFg.DataPropertyName = "YukoFg"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.NullValue = False
        Me.YukoFg.DefaultCellStyle = DataGridViewCellStyle10
        Me.YukoFg.FalseValue = "False"
        Me.YukoFg.HeaderText = "有効"
        Me.YukoFg.Name = "YukoFg"
        Me.YukoFg.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.YukoFg.TrueValue = "True"
        Me.YukoFg.Width = 65
        '
        'AccountID
        '
        Me.AccountID.DataPropertyName = "AccountID"
        DataGridViewCellStyle11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AccountID.DefaultCellStyle = DataGridViewCellStyle11
        Me.AccountID.HeaderText = "Googleアカウント"
        Me.AccountID.Name = "AccountID"
        Me.AccountID.ReadOnly = True
        Me.AccountID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AccountID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.AccountID.Width = 315
        '
        'AccountPass
        '
        Me.AccountPass.DataPropertyName = "AccountPass"
        Me.AccountPass.HeaderText = "AccountPass"
        Me.AccountPass.Name = "AccountPass"
        Me.AccountPass.Visible = False
        '
        'CalenderID
        '
        Me.CalenderID.DataPropertyName = "CalenderID"
        Me.CalenderID.HeaderText = "CalenderID"
        Me.CalenderID.Name = "CalenderID"
        Me.CalenderID.Visible = False
        '
        'RemFg
        '
        Me.RemFg.DataPropertyName = "RemFg"
        Me.RemFg.FalseValue = "False"
        Me.RemFg.HeaderText = "RemFg"
        Me.RemFg.Name = "RemFg"
        Me.RemFg.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RemFg.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.RemFg.TrueValue = "True"
        Me.RemFg.Visible = False
        '
        'RemMethod
        '
        Me.RemMethod.DataPropertyName = "RemMethod"
        Me.RemMethod.HeaderText = "RemMethod"
        Me.RemMethod.Name = "RemMethod"
        Me.RemMethod.Visible = False
        '
        'RemTime
        '
        Me.RemTime.DataPropertyName = "RemTime"
        Me.RemTime.HeaderText = "RemTime"
        Me.RemTime.Name = "RemTime"
        Me.RemTime.Visible = False
        '
        'RemUnit
        '
        Me.RemUnit.DataPropertyName = "RemUnit"
        Me.RemUnit.HeaderText = "RemUnit"
        Me.RemUnit.Name = "RemUnit"
        Me.RemUnit.Visible = False
        '
        'DivideNo
        '
        Me.DivideNo.DataPropertyName = "DivideNo"
        Me.DivideNo.HeaderText = "DivideNo"
        Me.DivideNo.Name = "DivideNo"
        Me.DivideNo.Visible = False
        '
        'AccountMstBindingSource
        '
        Me.AccountMstBindingSource.DataMember = "AccountMst"
        Me.AccountMstBindingSource.DataSource = Me.DS01
        '
        'DS01
        '
        Me.DS01.DataSetName = "DS01"
        Me.DS01.Locale = New System.Globalization.CultureInfo("ja-JP")
        Me.DS01.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'cmdSynchro
        '
        Me.cmdSynchro.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSynchro.Location = New System.Drawing.Point(199, 316)
        Me.cmdSynchro.Name = "cmdSynchro"
        Me.cmdSynchro.Size = New System.Drawing.Size(111, 38)
        Me.cmdSynchro.TabIndex = 2
        Me.cmdSynchro.Text = "同期"
        Me.cmdSynchro.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Location = New System.Drawing.Point(317, 316)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(83, 38)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(12, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(202, 30)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Googleカレンダーに同期させるアカウントにチェックを付けてください。"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(280, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "前回実行日時："
        '
        'lblUpddt
        '
        Me.lblUpddt.AutoSize = True
        Me.lblUpddt.ForeColor = System.Drawing.Color.Red
        Me.lblUpddt.Location = New System.Drawing.Point(278, 104)
        Me.lblUpddt.Name = "lblUpddt"
        Me.lblUpddt.Size = New System.Drawing.Size(0, 12)
        Me.lblUpddt.TabIndex = 8
        '
        'YMNavigator
        '
        Me.YMNavigator.AddNewItem = Nothing
        Me.YMNavigator.BackColor = System.Drawing.SystemColors.Control
        Me.YMNavigator.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.YMNavigator.CanOverflow = False
        Me.YMNavigator.CountItem = Nothing
        Me.YMNavigator.DeleteItem = Nothing
        Me.YMNavigator.Dock = System.Windows.Forms.DockStyle.None
        Me.YMNavigator.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.YMNavigator.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.YMNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorMovePreviousItem, Me.BnpiYmText, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorMoveLastItem})
        Me.YMNavigator.Location = New System.Drawing.Point(94, 39)
        Me.YMNavigator.MoveFirstItem = Nothing
        Me.YMNavigator.MoveLastItem = Nothing
        Me.YMNavigator.MoveNextItem = Nothing
        Me.YMNavigator.MovePreviousItem = Nothing
        Me.YMNavigator.Name = "YMNavigator"
        Me.YMNavigator.PositionItem = Nothing
        Me.YMNavigator.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.YMNavigator.Size = New System.Drawing.Size(209, 25)
        Me.YMNavigator.TabIndex = 9
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.AutoToolTip = False
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "最初に移動"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.AutoToolTip = False
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "前に戻る"
        '
        'BnpiYmText
        '
        Me.BnpiYmText.BackColor = System.Drawing.Color.White
        Me.BnpiYmText.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.BnpiYmText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BnpiYmText.Name = "BnpiYmText"
        Me.BnpiYmText.ReadOnly = True
        Me.BnpiYmText.Size = New System.Drawing.Size(100, 25)
        Me.BnpiYmText.Text = "2011/11"
        Me.BnpiYmText.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.AutoToolTip = False
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "次に移動"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.AutoToolTip = False
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "最後に移動"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(410, 362)
        Me.Controls.Add(Me.YMNavigator)
        Me.Controls.Add(Me.lblUpddt)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSynchro)
        Me.Controls.Add(Me.grdAccount)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "UserLocation", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = My.MySettings.Default.UserLocation
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "@dream-Googleカレンダーと同期"
        Me.TopMost = True
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.grdAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AccountMstBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DS01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YMNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.YMNavigator.ResumeLayout(False)
        Me.YMNavigator.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents grdAccount As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSynchro As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents tsddbData As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmiAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiUpd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsddbFile As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmiEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountMstBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblUpddt As Label
    Friend WithEvents DS01 As gCalCommon.DS01
    Friend WithEvents YMNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents YukoFg As DataGridViewCheckBoxColumn
    Friend WithEvents AccountID As DataGridViewTextBoxColumn
    Friend WithEvents AccountPass As DataGridViewTextBoxColumn
    Friend WithEvents CalenderID As DataGridViewTextBoxColumn
    Friend WithEvents RemFg As DataGridViewCheckBoxColumn
    Friend WithEvents RemMethod As DataGridViewTextBoxColumn
    Friend WithEvents RemTime As DataGridViewTextBoxColumn
    Friend WithEvents RemUnit As DataGridViewTextBoxColumn
    Friend WithEvents DivideNo As DataGridViewTextBoxColumn
    Friend WithEvents BnpiYmText As ToolStripTextBox
End Class
