' Keeps the list of calendar accounts for one divide number and sends one month of schedules from
' the Dream database to an external sync program. On load, command-line arguments fill clsCommon's
' shared settings, and SetDispData reads the accounts and the last sync time from
' GoogleCalenderDB.mdb into grdAccount. The add, edit and delete handlers ask for the system
' password through frmPassWord, open frmAccount in the matching mode, and reload the grid
' afterwards. The sync button writes the month's schedules, the deleted-schedule history and the
' checked accounts as three XML files under plugin\data, runs gCalsynchro.exe and waits for it,
' and p_Exited turns its exit code into a message and records the run time. blnErrFg is set by the
' caught failures, and once it is set FormClosing skips saving the check states back to the
' database.
Imports System.Text
Imports System.IO
Imports System.Collections.ObjectModel
Imports gCalCommon
Imports gCalCommon.DS01
Imports gCalCommon.DS02

Public Class frmMain

    ''' <summary>記入日付</summary>
    Private mstrDate As String

    Private Const MCAPTION = "同期処理"
    ''' <summary>
    ''' Stays 0 until the first SetDispData binds the grid directly; after that, reloads copy the
    ''' on-screen check states into the freshly read rows before rebinding.
    ''' </summary>
    Private mintInitDisFg As Integer = 0
    ''' <summary>
    ''' Set to True in the Load, menu and sync error handlers and never reset, so after any such
    ''' failure closing the form does not write check states back.
    ''' </summary>
    Private blnErrFg As Boolean = False
    ''' <summary>
    ''' Folder for GdataHistory.mdb, the three XML files handed to the sync program and the
    ''' ErrAcount.xml it leaves behind; the trailing backslash lets file names be appended directly.
    ''' </summary>
    Private FILE_DATA_PATH As String = Application.StartupPath & "\plugin\data\"

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Expected order: Dream database name, its password, database path, divide number,
            ' year-month, system password.
            Dim cmd As ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
            If cmd.Count > 1 Then
                clsCommon.DreamDB = cmd.Item(0)                   'Dreamデータベース名
                clsCommon.DreamDBPassword = cmd.Item(1)           'Dreamデータベースパスワード
                clsCommon.DreamDBPath = cmd.Item(2)               'Dreamデータベースパス
                ' An argument of "0" means there is no divide number, and it is stored as an empty
                ' string.
                If cmd.Item(3).Equals("0") Then
                    clsCommon.DivideNo = String.Empty             '分割番号
                Else
                    clsCommon.DivideNo = cmd.Item(3)              '分割番号
                End If
                clsCommon.ScheduleYM = cmd.Item(4)                '年月
                ' As with the divide number, "0" stands for no system password and becomes an
                ' empty string.
                If cmd.Item(5).Equals("0") Then
                    clsCommon.SystemPassword = String.Empty 'パスワード
                Else
                    clsCommon.SystemPassword = cmd.Item(5) 'パスワード
                End If
            End If

            ' The path argument is joined directly to the file name, so when it names a folder it
            ' must end with its own backslash.
            Dim strFile As String = Application.StartupPath & "\" & clsCommon.DreamDBPath & "GoogleCalenderDB.mdb"
            If File.Exists(strFile) = False Then
                MessageBox.Show("GoogleCalenderDB.mdbファイルが見つかりません。", "起動エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                blnErrFg = True
                Logger.WarnOut("GoogleCalenderDB.mdb起動エラー", Nothing, Nothing, "", 0)
                ' Closing from Load with blnErrFg already set makes FormClosing return without
                ' touching the database.
                Me.Close()
                Exit Sub
            End If

            ' Binds the account grid, selects the first row and sets whether the sync button is
            ' enabled.
            SetDispData()
        Catch ex As Exception
            MessageBox.Show("アプリケーションの起動に失敗しました。", MCAPTION, MessageBoxButtons.OK, MessageBoxIcon.Error)
            blnErrFg = True
            Logger.WarnOut("起動エラー", ex, Nothing, "", 0)
            Me.Close()
        End Try

    End Sub

    ''' <summary>アカウント追加</summary>
    ''' <remarks></remarks>
    Private Sub tsmiAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAdd.Click
        Try

            ' A one-row table holding only the current divide number is what frmAccount fills in
            ' for a new account.
            Dim dtMst As New DS01.AccountMstDataTable
            Dim row As DS01.AccountMstRow = dtMst.NewAccountMstRow
            row.DivideNo = clsCommon.DivideNo
            dtMst.AddAccountMstRow(row)

            Using frmWork As New frmAccount
                frmWork.dtParm = dtMst
                frmWork.ShowMode = clsCommon.ShowMode.cAdd
                frmWork.ShowDialog(Me)
                ' The grid is reloaded whatever the dialog returned, so a saved account shows at
                ' once and unsaved check marks are carried over by SetDispData.
                SetDispData()
                frmWork.Dispose()
            End Using

        Catch ex As Exception
            Logger.WarnOut("[tsmiAdd_Click]", ex, Nothing, "", 0)
            blnErrFg = True
        End Try
    End Sub

    ''' <summary>アカウント編集</summary>
    ''' <remarks></remarks>
    Private Sub tsmiUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiUpd.Click
        Try
            ' With no accounts there is no CurrentRow to read, so the handler stops here.
            If grdAccount.RowCount = 0 Then
                MessageBox.Show(Me, "編集するアカウントがありません。", "アカウント編集", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The password dialog is shown and disposed; its DialogResult is still read
            ' afterwards, and only OK lets the edit go on.
            Using frmmodal As New frmPassWord
                With frmmodal
                    .Password = clsCommon.SystemPassword
                    .ShowDialog(Me)
                    .Dispose()
                End With
                If frmmodal.DialogResult = Windows.Forms.DialogResult.OK Then
                    Using frmWork As New frmAccount
                        With frmWork
                            ' The key taken from the current row tells frmAccount which record to
                            ' edit; GetSelectRowData copies the same row's values into a separate
                            ' table.
                            .AccountID = grdAccount.CurrentRow.Cells("AccountID").Value.ToString
                            .dtParm = GetSelectRowData()
                            .ShowMode = clsCommon.ShowMode.cEdt
                        End With

                        frmWork.ShowDialog(Me)
                        SetDispData()
                        frmWork.Dispose()
                    End Using
                End If
            End Using
        Catch ex As Exception
            Logger.WarnOut("[tsmiUpd_Click]", ex, Nothing, "", 0)
            blnErrFg = True
        End Try
    End Sub

    ''' <summary>Celldouble</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdAccount_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdAccount.CellDoubleClick
        Try
            ' Double-clicking the column header gives RowIndex -1, which opens nothing.
            If Not e.RowIndex < 0 Then
                Using frmmodal As New frmPassWord
                    With frmmodal
                        .Password = clsCommon.SystemPassword
                        .ShowDialog(Me)
                        .Dispose()
                    End With
                    If frmmodal.DialogResult = Windows.Forms.DialogResult.OK Then
                        Using frmWork As New frmAccount
                            With frmWork
                                ' After a double-click on a data cell, CurrentRow is the row that
                                ' was clicked.
                                .AccountID = grdAccount.CurrentRow.Cells("AccountID").Value.ToString
                                .dtParm = GetSelectRowData()
                                .ShowMode = clsCommon.ShowMode.cEdt
                            End With
                            frmWork.ShowDialog(Me)
                            SetDispData()
                            frmmodal.Dispose()
                        End Using
                    End If
                End Using
            End If
        Catch ex As Exception
            Logger.WarnOut("[grdAccount_CellDoubleClick]", ex, Nothing, "", 0)
            blnErrFg = True
        End Try
    End Sub

    ''' <summary>アカウント削除</summary>
    ''' <remarks></remarks>
    Private Sub tsmiDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDel.Click
        Try
            ' Same guard as in editing: deleting needs a current row.
            If grdAccount.RowCount = 0 Then
                MessageBox.Show(Me, "削除するアカウントがありません。", "アカウント削除", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Using frmmodal As New frmPassWord
                With frmmodal
                    .Password = clsCommon.SystemPassword
                    .ShowDialog(Me)
                    .Dispose()
                End With
                If frmmodal.DialogResult = Windows.Forms.DialogResult.OK Then
                    Using frmWork As New frmAccount
                        With frmWork
                            ' Only the copied row is passed in delete mode; no AccountID is set
                            ' here, unlike the edit paths.
                            .dtParm = GetSelectRowData()
                            .ShowMode = clsCommon.ShowMode.cDlt
                        End With
                        frmWork.ShowDialog(Me)
                        SetDispData()
                        frmWork.Dispose()
                    End Using
                End If
            End Using

        Catch ex As Exception
            Logger.WarnOut("[tsmiDel_Click]", ex, Nothing, "", 0)
            blnErrFg = True
        End Try
    End Sub
#Region "同期処理"
    ''' <summary>同期処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdSynchro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSynchro.Click
        ' Created before the Try block so that the Finally block can always dispose it.
        Dim p As New Process

        Try
            ' Disabling the whole form blocks a second click and any edits while the sync runs;
            ' every Exit Sub below still passes through Finally, which enables it again.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'ファイル存在チェック
            If File.Exists(Application.StartupPath & "\plugin\gCalsynchro.exe") = False Then
                MessageBox.Show("gCalsynchro.exe  ファイルが見つかりません。", MCAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            'ファイル存在チェック
            If File.Exists(FILE_DATA_PATH & "GdataHistory.mdb") = False Then
                MessageBox.Show("GdataHistory.mdbファイルが見つかりません。", MCAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' BnpiYmText always holds "yyyy/MM" (Gregorian): characters 0-3 are the year and 5-6
            ' the month. For "2011/11" the range starts on 2011/11/01.
            Dim strDayFrom As String = ConvertDatetime(New DateTime(Integer.Parse(BnpiYmText.Text.Substring(0, 4)), Integer.Parse(BnpiYmText.Text.Substring(5, 2)), 1))
            ' One month on from day 1, minus one day, gives the last day of the month. For
            ' "2011/11" that is 2011/11/30; for "2011/12" it is 2012/01/01 - 1 = 2011/12/31.
            Dim strDayTo As String = ConvertDatetime(New DateTime(Integer.Parse(BnpiYmText.Text.Substring(0, 4)), Integer.Parse(BnpiYmText.Text.Substring(5, 2)), 1).AddMonths(1).AddDays(-1))

            'Dreamデータからデータ取得
            Dim dtSchedule As DS02.CalendarFormatDataTable = GetSchedule(strDayFrom, strDayTo)
            ' With no schedules for the month, the message shows the month as "yyyy年MM月", e.g.
            ' "2011年11月", and nothing is written or run.
            If dtSchedule.Rows.Count = 0 Then
                Dim strMessage As String = BnpiYmText.Text.Substring(0, 4) _
                                            & "年" _
                                            & BnpiYmText.Text.Substring(5, 2) _
                                            & "月"
                MessageBox.Show(String.Format("{0}のスケジュールが登録されていないため" & vbCr & "Googleカレンダーに同期出来ません。", strMessage),
                                MCAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '同期対象のアカウント情報を取得
            Dim dtAccount As DS01.AccountMstDataTable = GetAccountInfo()
            ' GetAccountInfo returns only the ticked rows, so this fires when no box in the grid
            ' is checked.
            If dtAccount.Rows.Count = 0 Then
                MessageBox.Show("同期させるアカウントを選択して下さい。", MCAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Deleted-schedule history is gathered for the checked accounts only, over the same
            ' date range.
            Dim dtDelSchedule As DS01.ScheduleHistoryDataTable = GetDelSchedule(strDayFrom, strDayTo, dtAccount)

            ' Lets the window repaint before the file writes and the blocking wait below.
            Application.DoEvents()
            'Dataをxml出力
            OutPutxml(dtAccount, dtSchedule, dtDelSchedule)

            p.StartInfo.FileName = Application.StartupPath & "\plugin\gCalsynchro.exe"
            ' The argument "dream" is the only information passed on the command line; the data
            ' travels through the XML files.
            p.StartInfo.Arguments = "dream"
            ' Dropping TopMost lets the external program's window appear in front of this form
            ' while it runs.
            Me.TopMost = False
            p.Start()
            p.SynchronizingObject = Me
            ' Blocks the UI thread until the sync program ends; the form stays disabled and
            ' unresponsive the whole time.
            p.WaitForExit()
            Me.TopMost = True
            ' After WaitForExit the process has ended, so ExitCode can be read and passed on.
            If p.HasExited = True Then
                p_Exited(p.ExitCode)
            End If
        Catch ex As Exception
            ' Also catches anything rethrown from p_Exited, such as a failure to update the action
            ' date.
            MessageBox.Show("同期処理に失敗しました。", MCAPTION, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Logger.WarnOut("[cmdSynchro_Click]", ex, Nothing, "", 0)
            blnErrFg = True
        Finally
            p.Dispose()
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

    ''' <summary>終了</summary>
    ''' <remarks></remarks>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click, tsmiEnd.Click
        ' Shared by the close button and the exit menu item; the save step happens in FormClosing.
        Me.Close()
    End Sub

    ''' <summary>Formクロース</summary>
    ''' <remarks></remarks>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' After an earlier failure the grid may be empty or partly loaded, so saving its check
        ' states is skipped.
        If blnErrFg = True Then
            Exit Sub
        End If

        ' Writes every grid row's check state to AccountMst so the selection is there on the next
        ' start.
        UpdateYukoFg()

    End Sub

    ''' <summary>選択セルの値が変更されたとき発生するイベント</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdAccount_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdAccount.CellValueChanged
        '有効のチェック有無で背景色を変更
        If e.ColumnIndex = 0 Then
            ' Column 0 is the cell that SetColor reads as the check state, so only edits there
            ' change the colours.
            SetColor()
        End If
    End Sub

    ''' <summary>Cell Formatting</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdAccount_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles grdAccount.CellFormatting
    End Sub

    ''' <summary>編集中のセルを即時コミット</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdAccount_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAccount.CurrentCellDirtyStateChanged
        ' Committing at once makes a checkbox click raise CellValueChanged straight away instead
        ' of when the cell loses focus, so the row colour follows each click.
        grdAccount.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    ''' <summary>セルフォーカスの枠表示</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdAccount_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles grdAccount.CellPainting
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        Dim focusPen As Pen
        Dim paintParts As DataGridViewPaintParts
        Dim r As Rectangle
        'ヘッダ部分で水平スクロールしている時にできるヘッダの幅
        Dim scrollHeader As Integer = CType(IIf(dgv.RowHeadersVisible, _
                                dgv.RowHeadersWidth, 0), Integer)

        ' Left edge of the first column on screen; for example, headers 40 px wide scrolled by 10
        ' px put it at x = 30.
        Dim leftOffset As Integer = scrollHeader - dgv.HorizontalScrollingOffset
        Dim columnsWidth As Integer = dgv.Columns.GetColumnsWidth( _
            DataGridViewElementStates.Visible)
        ' Spans the full width of the visible columns, inset by a few pixels, so the selection
        ' frame outlines the whole row rather than a single cell; with leftOffset 30 it starts at
        ' x = 33.
        r = New Rectangle(leftOffset + 3, _
            e.CellBounds.Top + 1, columnsWidth - 3, _
            e.CellBounds.Height - 3)
        'ペンを作成
        focusPen = New Pen(Color.Blue, 2)

        ' Only data cells whose background is being painted are drawn by hand; header cells keep
        ' their default painting.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 AndAlso _
            (e.PaintParts And DataGridViewPaintParts.Background) = _
             DataGridViewPaintParts.Background Then
            ' Fills with the cell's own BackColor, so the sky-blue, white or red set by SetColor
            ' and SetErrColor shows even on selected rows.
            Using backBrush As New SolidBrush(e.CellStyle.BackColor)
                e.Graphics.FillRectangle(backBrush, e.CellBounds)
            End Using
            If (e.PaintParts And DataGridViewPaintParts.SelectionBackground) = _
                DataGridViewPaintParts.SelectionBackground AndAlso _
                (e.State And DataGridViewElementStates.Selected) = _
                 DataGridViewElementStates.Selected Then

                ' A selected cell gets a 2-pixel blue frame using the row-wide rectangle computed
                ' above.
                e.Graphics.DrawRectangle(focusPen, r)
            End If
            'セル内容を描画する
            paintParts = e.PaintParts And Not DataGridViewPaintParts.Background
            e.Paint(e.ClipBounds, paintParts)

            ' Marks the cell as painted so the grid does not paint it again over this drawing.
            e.Handled = True
        End If

        ' A new pen is created on every paint call, so it is released here on each call.
        focusPen.Dispose()
    End Sub

    ''' <summary>[＞]次月ボタン クリック</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BindingNavigatorMoveNextItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorMoveNextItem.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' "yyyy/MM" parses with the invariant format as day 1 of that month; adding a month to
            ' "2011/12" gives 2012/01/01.
            Dim dtmYM As DateTime = DateAdd(DateInterval.Month, 1, DateTime.Parse(BnpiYmText.Text, System.Globalization.DateTimeFormatInfo.InvariantInfo))
            Dim strYM As String = ConvertDatetime(dtmYM)
            ' The first seven characters of ConvertDatetime's "yyyy/MM/dd" are "yyyy/MM", e.g.
            ' "2012/01".
            BnpiYmText.Text = strYM.Substring(0, 7)
        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>[＜]前月ボタン クリック</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BindingNavigatorMovePreviousItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorMovePreviousItem.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim dtmYM As DateTime = DateAdd(DateInterval.Month, -1, DateTime.Parse(BnpiYmText.Text, System.Globalization.DateTimeFormatInfo.InvariantInfo))
            Dim strYM As String = ConvertDatetime(dtmYM)

            ' Stops at year 1900: going back from "1900/01" gives 1899 and is refused, leaving the
            ' text as it was.
            If Val(strYM.Substring(0, 4)) < 1900 Then
                MessageBox.Show(Me, "これ以上は表示できません。", "表示限界", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            BnpiYmText.Text = strYM.Substring(0, 7)
        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>[>|]最終ボタン クリック</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BindingNavigatorMoveLastItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorMoveLastItem.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Despite the button, this moves one year forward rather than to a last month:
            ' "2011/11" becomes "2012/11".
            Dim dtmYM As DateTime = DateAdd(DateInterval.Year, 1, DateTime.Parse(BnpiYmText.Text, System.Globalization.DateTimeFormatInfo.InvariantInfo))
            Dim strYM As String = ConvertDatetime(dtmYM)
            BnpiYmText.Text = strYM.Substring(0, 7)
        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>[|<]最初ボタン クリック</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BindingNavigatorMoveFirstItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorMoveFirstItem.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Moves one year back, with the same floor at year 1900 as the previous-month button.
            Dim dtmYM As DateTime = DateAdd(DateInterval.Year, -1, DateTime.Parse(BnpiYmText.Text, System.Globalization.DateTimeFormatInfo.InvariantInfo))
            Dim strYM As String = ConvertDatetime(dtmYM)

            If Val(strYM.Substring(0, 4)) < 1900 Then
                MessageBox.Show(Me, "これ以上は表示できません。", "表示限界", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            BnpiYmText.Text = strYM.Substring(0, 7)
        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>Form設定</summary>
    ''' <remarks></remarks>
    Private Sub SetDispData()
        ' Declared outside the Try block so that Finally can release it even when opening fails.
        Dim conDream As OleDb.OleDbConnection = Nothing
        Try
            'コントロールに値設定
            BnpiYmText.Text = clsCommon.ScheduleYM

            'オブジェクト生成
            conDream = clsDB.CreateConnect("GoogleCalenderDB.mdb", "DB_PASSWORD_PLACEHOLDER")

            ' Only accounts for the current divide number are listed.
            Dim dtAccount As DS01.AccountMstDataTable = clsDB.GetAccount(conDream, clsCommon.DivideNo)
            Dim dtAction As DataTable = clsDB.GetActionDate(conDream, clsCommon.DivideNo)
            If mintInitDisFg = 0 Then
                grdAccount.DataSource = dtAccount
                mintInitDisFg = 1
            Else

                With grdAccount
                    ' For each account read from the database, the check state of the grid row
                    ' with the same AccountID replaces the stored one, so ticks not yet saved
                    ' survive a reload after an edit.
                    For i As Integer = 0 To dtAccount.Rows.Count - 1
                        For j As Integer = 0 To grdAccount.RowCount - 1
                            If dtAccount.Item(i).AccountID = .Rows(j).Cells("AccountID").Value Then
                                dtAccount.Item(i).YukoFg = .Rows(j).Cells("YukoFg").Value.ToString
                            End If
                        Next
                    Next
                    ' Accepting the changes leaves the copied check states marked as unchanged in
                    ' the new table.
                    dtAccount.AcceptChanges()
                    .DataSource = dtAccount
                End With
            End If
            ' Selecting row 0 gives the edit and delete paths a CurrentRow, and sync is possible
            ' only when at least one account exists.
            If grdAccount.Rows.Count > 0 Then
                grdAccount.Rows(0).Selected = True
                cmdSynchro.Enabled = True
            Else
                cmdSynchro.Enabled = False
            End If
            'DBより取得したデータで有効チェックをつけ、背景を色付ける
            SetColor()

            ' Only the first action row's Upddt is shown; with no row, the label keeps its
            ' previous text.
            If dtAction.Rows.Count > 0 Then
                lblUpddt.Text = DirectCast(dtAction.Rows(0)("Upddt"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
            ' Load and the other callers catch this and log it a second time under their own
            ' names.
            Throw ex
        Finally
            'オブジェクト破棄
            clsDB.DisposeConnect(conDream)
        End Try
    End Sub

    ''' <summary>有効チェックをつけ、背景を色付ける</summary>
    ''' <remarks></remarks>
    Private Sub SetColor()
        With grdAccount
            For i As Integer = 0 To .RowCount - 1
                ' Cells 0 and 1 are coloured by the check in cell 0: light blue when ticked, white
                ' otherwise.
                If CBool(.Rows(i).Cells(0).Value) = True Then
                    .Rows(i).Cells(0).Style.BackColor = Color.LightSkyBlue
                    .Rows(i).Cells(1).Style.BackColor = Color.LightSkyBlue
                Else
                    .Rows(i).Cells(0).Style.BackColor = Color.White
                    .Rows(i).Cells(1).Style.BackColor = Color.White
                End If
            Next
        End With
    End Sub

    ''' <summary>エラーアカウントのバックカラーを赤にする</summary>
    ''' <remarks></remarks>
    Private Sub SetErrColor(ByVal mdt As AccountMstDataTable)
        ' Every account listed in mdt turns the first two cells of its grid row red; the red stays
        ' until SetColor runs again on a check change or a reload.
        For i As Integer = 0 To mdt.Rows.Count - 1
            With grdAccount
                For j As Integer = 0 To .RowCount - 1
                    If mdt.Item(i).AccountID.Equals(.Rows(j).Cells("AccountID").Value) Then
                        .Rows(j).Cells(0).Style.BackColor = Color.Red
                        .Rows(j).Cells(1).Style.BackColor = Color.Red
                    End If
                Next
            End With
        Next
    End Sub

    ''' <summary>スケジュール情報を取得</summary>
    ''' <remarks></remarks>
    Private Function GetSchedule(ByVal strDayFrom As String, ByVal strDayTo As String) As CalendarFormatDataTable
        Dim conDream As OleDb.OleDbConnection = Nothing
        Dim dtScheduleWk As New ScheduleDataTable

        Try
            ' The Dream database is opened with the name and password taken from the command line.
            conDream = clsDB.CreateConnect(clsCommon.DreamDB, clsCommon.DreamDBPassword)

            '該当月の一覧を取得
            dtScheduleWk = clsDB.GetSchedule(conDream, strDayFrom, strDayTo)

            '取得データを整形
            Return EditScheduleData(dtScheduleWk)

        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
            Throw ex
        Finally
            'オブジェクト破棄
            clsDB.DisposeConnect(conDream)
        End Try
    End Function

    ''' <summary>削除スケジュール情報を取得</summary>
    ''' <remarks></remarks>
    Private Function GetDelSchedule(ByVal strDayFrom As String, ByVal strDayTo As String, ByVal dtAccount As DS01.AccountMstDataTable) As DS01.ScheduleHistoryDataTable
        Dim conDream As OleDb.OleDbConnection = Nothing
        Dim dtWork As New DS01.ScheduleHistoryDataTable
        Dim dt As New DS01.ScheduleHistoryDataTable

        Try
            ' History is read from the fixed file under plugin\data, not from the Dream path.
            conDream = clsDB.OpenDB(FILE_DATA_PATH & "GdataHistory.mdb", "DB_PASSWORD_PLACEHOLDER")
            '該当月の一覧を取得
            For index As Integer = 0 To dtAccount.Rows.Count - 1
                ' One query per checked account; each account's rows are appended together, in the
                ' order of dtAccount.
                dtWork = clsHistoryDb.GetDelSchedule(conDream, strDayFrom, strDayTo, dtAccount(index).AccountID, clsCommon.DivideNo)
                For Each drw As DS01.ScheduleHistoryRow In dtWork.Rows
                    ' ImportRow copies each row into the combined table, keeping its values and
                    ' row state.
                    dt.ImportRow(drw)
                Next
            Next
            Return dt
        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
            Throw ex
        Finally
            'オブジェクト破棄
            clsDB.DisposeConnect(conDream)
        End Try
    End Function

    ''' <summary>取得データを編集</summary>
    ''' <remarks></remarks>
    Private Function EditScheduleData(ByVal dt As DS02.ScheduleDataTable) As CalendarFormatDataTable
        Dim dtWork As New CalendarFormatDataTable
        ' A second table receives the rows after sorting, because WriteXml writes rows in table
        ' order.
        Dim dtCal As New CalendarFormatDataTable
        Dim sbbody As New StringBuilder
        Try
            For index As Integer = 0 To dt.Rows.Count - 1
                Dim row As CalendarFormatRow = dtWork.NewCalendarFormatRow
                With dt(index)

                    row.顧客番号 = .顧客番号
                    ' The customer name is stored only in encrypted form in the row.
                    row.氏名 = clsEncryption.TripleEncryptString(.氏名)
                    row.ルールNo = .ルールNo
                    row.予定日 = .予定日
                    row.指定時間 = .指定時間
                    row.スケジュール名 = .スケジュール名

                    ' A row with a name describes one customer: number, encrypted name with the
                    ' honorific, action name and memo, separated by vbCr.
                    If Not String.IsNullOrEmpty(.氏名) Then
                        sbbody.Append("【顧客番号】　")
                        sbbody.Append(.顧客番号.ToString())
                        sbbody.Append(vbCr)
                        sbbody.Append("【氏名】　")
                        sbbody.Append(clsEncryption.TripleEncryptString(.氏名.ToString()))
                        sbbody.Append(" 様")
                        sbbody.Append(vbCr)
                        sbbody.Append("【アクション名】　")
                        sbbody.Append(.アクション名.ToString())
                        sbbody.Append(vbCr)
                        sbbody.Append("【メモ】　")
                        sbbody.Append(.メモ.ToString())
                    Else
                        sbbody.Append("【顧客件数】　")
                        sbbody.Append(.件数.ToString())
                        sbbody.Append("人")
                        sbbody.Append(vbCr)
                        sbbody.Append("【アクション名】　")
                        sbbody.Append(.アクション名.ToString())
                    End If
                    row.説明 = sbbody.ToString()

                End With
                ' Clearing the builder before the next row stops one row's description from
                ' carrying into the next.
                sbbody.Length = 0
                dtWork.AddCalendarFormatRow(row)
            Next

            ' An empty filter selects every row, sorted by date, then time, then rule number.
            Dim dr() As DataRow = dtWork.Select(String.Empty, "予定日, 指定時間, ルールNo")
            For i As Integer = 0 To dr.Length - 1
                dtCal.ImportRow(dr(i))
            Next

            Return dtCal

        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
            Throw ex
        End Try
    End Function

    ''' <summary>選択されているデータをデータテーブルにセットする</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSelectRowData() As DS01.AccountMstDataTable
        Dim dtMst As New DS01.AccountMstDataTable
        Dim row As DS01.AccountMstRow = dtMst.NewAccountMstRow
        ' Fields are copied out as strings, so frmAccount works on a separate one-row table and
        ' the grid is changed only by the reload that follows.
        With grdAccount.CurrentRow
            row.AccountID = .Cells("AccountID").Value.ToString
            row.AccountPass = .Cells("AccountPass").Value.ToString
            row.CalenderID = .Cells("CalenderID").Value.ToString
            row.RemFg = .Cells("RemFg").Value.ToString
            row.RemMethod = .Cells("RemMethod").Value.ToString
            row.RemTime = .Cells("RemTime").Value.ToString
            row.RemUnit = .Cells("RemUnit").Value.ToString
            row.DivideNo = .Cells("DivideNo").Value.ToString
            row.YukoFg = .Cells("YukoFg").Value.ToString
        End With
        dtMst.AddAccountMstRow(row)

        Return dtMst
    End Function

    ''' <summary>有効チェックの付いたアカウントをデータテーブルにセットする</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetAccountInfo() As DS01.AccountMstDataTable
        Dim dtMst As New DS01.AccountMstDataTable
        Dim row As DS01.AccountMstRow
        With grdAccount
            For i As Integer = 0 To .RowCount - 1
                ' Only ticked rows are copied; with none ticked the empty table makes the sync
                ' stop with a warning.
                If CBool(.Rows(i).Cells("YukoFg").Value) = True Then
                    row = dtMst.NewAccountMstRow
                    row.AccountID = .Rows(i).Cells("AccountID").Value.ToString
                    row.AccountPass = .Rows(i).Cells("AccountPass").Value.ToString
                    row.CalenderID = .Rows(i).Cells("CalenderID").Value.ToString
                    row.RemFg = .Rows(i).Cells("RemFg").Value.ToString
                    row.RemMethod = .Rows(i).Cells("RemMethod").Value.ToString
                    row.RemTime = .Rows(i).Cells("RemTime").Value.ToString
                    row.RemUnit = .Rows(i).Cells("RemUnit").Value.ToString
                    row.DivideNo = .Rows(i).Cells("DivideNo").Value.ToString
                    row.YukoFg = .Rows(i).Cells("YukoFg").Value.ToString
                    dtMst.AddAccountMstRow(row)
                End If
            Next
        End With
        Return dtMst
    End Function

#Region "UPDATE(ActionDate)"
    ''' <summary>ActionTableを指定日付で更新する</summary>
    ''' <param name="dtNow">更新する日付けを渡します</param>
    ''' <remarks></remarks>
    Private Sub UpdateActionDate(ByVal dtNow As DateTime)
        Dim conDream As OleDb.OleDbConnection = Nothing
        Try
            conDream = clsDB.CreateConnect("GoogleCalenderDB.mdb", "DB_PASSWORD_PLACEHOLDER")
            Dim dt As DataTable = clsDB.GetActionDate(conDream, clsCommon.DivideNo)

            ' The first run for a divide number inserts its action record; later runs update it.
            If dt.Rows.Count = 0 Then
                ' The timestamp is stored as "yyyy/MM/dd HH:mm:ss" in the invariant format, the
                ' same text the label shows.
                clsDB.InsActionDate(conDream, clsCommon.DivideNo,
                                   dtNow.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo))
            Else
                clsDB.UpdActionDate(conDream, clsCommon.DivideNo,
                                   dtNow.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo))
            End If

        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
            Throw ex
        Finally
            'オブジェクト破棄
            clsDB.DisposeConnect(conDream)
        End Try
    End Sub
#End Region
#Region "UPDATE(AccountMst・有効チェック)"
    ''' <summary>メイン画面のチェックボックスへのチェック有無を元に更新する</summary>
    ''' <remarks></remarks>
    Private Sub UpdateYukoFg()
        Dim conDream As OleDb.OleDbConnection = Nothing
        Try
            Dim dtMst As New DS01.AccountMstDataTable
            conDream = clsDB.CreateConnect("GoogleCalenderDB.mdb", "DB_PASSWORD_PLACEHOLDER")

            Dim rowW As DS01.AccountMstRow
            'メイン画面からDataTableにセット
            With grdAccount
                ' Every grid row is collected, ticked or not, so unticking an account is saved as
                ' well.
                For i As Integer = 0 To .RowCount - 1
                    rowW = dtMst.NewAccountMstRow
                    rowW.AccountID = .Rows(i).Cells("AccountID").Value.ToString
                    rowW.AccountPass = .Rows(i).Cells("AccountPass").Value.ToString
                    rowW.CalenderID = .Rows(i).Cells("CalenderID").Value.ToString
                    rowW.RemFg = .Rows(i).Cells("RemFg").Value.ToString
                    rowW.RemMethod = .Rows(i).Cells("RemMethod").Value.ToString
                    rowW.RemTime = .Rows(i).Cells("RemTime").Value.ToString
                    rowW.RemUnit = .Rows(i).Cells("RemUnit").Value.ToString
                    rowW.DivideNo = .Rows(i).Cells("DivideNo").Value.ToString
                    rowW.YukoFg = .Rows(i).Cells("YukoFg").Value.ToString
                    dtMst.AddAccountMstRow(rowW)
                Next
            End With
            '更新
            For index As Integer = 0 To dtMst.Rows.Count - 1
                ' Each account's check state is written back using its AccountID and divide
                ' number.
                clsDB.UpdYukoFg(conDream, dtMst(index).AccountID, dtMst(index).YukoFg, dtMst(index).DivideNo)
            Next
        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
            Throw ex
        Finally
            'オブジェクト破棄
            clsDB.DisposeConnect(conDream)
        End Try
    End Sub
#End Region
    ''' <summary>xml出力</summary>
    ''' <remarks></remarks>
    Private Sub OutPutxml(ByRef dtAccount As DS01.AccountMstDataTable, ByRef dtCalendar As DS02.CalendarFormatDataTable, ByRef dtDelData As DS01.ScheduleHistoryDataTable)
        Dim account As String = String.Empty
        Dim cal As String = String.Empty
        Dim encAccount As String = String.Empty
        Dim encCal As String = String.Empty
        Try
            '暗号化
            For i As Integer = 0 To dtAccount.Rows.Count - 1
                ' The table built by GetAccountInfo is encrypted in place, which is why a fresh
                ' one is built on every sync.
                dtAccount.Item(i).AccountID = clsEncryption.TripleEncryptString(dtAccount.Item(i).AccountID)
                dtAccount.Item(i).AccountPass = clsEncryption.TripleEncryptString(dtAccount.Item(i).AccountPass)
                dtAccount.Item(i).CalenderID = clsEncryption.TripleEncryptString(dtAccount.Item(i).CalenderID)
            Next
            For i As Integer = 0 To dtDelData.Rows.Count - 1
                ' The last plain value and its ciphertext are kept, so consecutive rows with the
                ' same account reuse it; IDs a, a, b cost two encryptions, not three.
                If Not account.Equals(dtDelData.Item(i).AccountID) Then
                    account = dtDelData.Item(i).AccountID
                    encAccount = clsEncryption.TripleEncryptString(account)
                End If
                ' The calendar ID is cached the same way, independently of the account.
                If Not cal.Equals(dtDelData.Item(i).CalenderID) Then
                    cal = dtDelData.Item(i).CalenderID
                    encCal = clsEncryption.TripleEncryptString(cal)
                End If
                dtDelData.Item(i).AccountID = encAccount
                dtDelData.Item(i).CalenderID = encCal
            Next
            ' The three files are overwritten on each run and are the input that gCalsynchro.exe
            ' reads.
            dtAccount.WriteXml(FILE_DATA_PATH & "Account.xml")
            dtCalendar.WriteXml(FILE_DATA_PATH & "Calendar.xml")
            dtDelData.WriteXml(FILE_DATA_PATH & "DelData.xml")
        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
            Throw ex
        End Try
    End Sub

#Region "ユーティリティ"
    ''' <summary>同期処理 終了イベント</summary>
    ''' <remarks></remarks>
    Private Sub p_Exited(ByVal intRtnCode As Integer)

        ' One timestamp serves both the stored action date and the label, so the two always match.
        Dim dtnow As DateTime = Date.Now
        Dim msgIcon As MessageBoxIcon
        Dim strMessage As String = String.Empty
        Dim strpath As String = String.Empty

        Try
            Dim dt As DS01.AccountMstDataTable
            Select Case intRtnCode
                Case 0
                    strMessage = "同期処理が終了しました。"
                    msgIcon = MessageBoxIcon.Information
                ' 99 means some accounts failed: their encrypted IDs are read back from
                ' ErrAcount.xml, decrypted, and those rows are painted red.
                Case 99
                    strpath = FILE_DATA_PATH & "ErrAcount.xml"
                    If File.Exists(strpath) Then
                        dt = New DS01.AccountMstDataTable
                        dt.ReadXml(strpath)
                        For index As Integer = 0 To dt.Rows.Count - 1
                            ' IDs are decrypted so they can be compared with the plain AccountID
                            ' values in the grid.
                            dt.Item(index).AccountID = clsEncryption.TripleDecryptString(dt.Item(index).AccountID)
                        Next
                        SetErrColor(dt)
                        strMessage = "同期処理に失敗したアカウントがあります。" & vbCr & "アカウント情報を見直して下さい。"
                        msgIcon = MessageBoxIcon.Warning
                    End If
                Case 20
                    strMessage = "ファイルが見つかりませんでした。"
                    msgIcon = MessageBoxIcon.Warning
                Case 10
                    strMessage = "同期処理がキャンセルされました。"
                    msgIcon = MessageBoxIcon.Warning
                ' -1 is a general failure; accounts listed in ErrAcount.xml, if the file exists,
                ' are marked red as with 99.
                Case -1
                    strMessage = "同期処理に失敗しました。"
                    msgIcon = MessageBoxIcon.Warning
                    strpath = FILE_DATA_PATH & "ErrAcount.xml"
                    If File.Exists(strpath) Then
                        dt = New DS01.AccountMstDataTable
                        dt.ReadXml(strpath)
                        For index As Integer = 0 To dt.Rows.Count - 1
                            dt.Item(index).AccountID = clsEncryption.TripleDecryptString(dt.Item(index).AccountID)
                        Next
                        SetErrColor(dt)
                        msgIcon = MessageBoxIcon.Warning
                    End If
            End Select

            'アクションテーブル更新
            UpdateActionDate(dtnow)

            lblUpddt.Text = dtnow.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            ' The message is shown after the database update, with the icon chosen by the exit
            ' code.
            MessageBox.Show(Me, strMessage, MCAPTION, MessageBoxButtons.OK, msgIcon)

        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
            Throw ex
        End Try
    End Sub

    ''' <summary>日付をyyyy/MM/ddで返却</summary>
    Public Shared Function ConvertDatetime(ByVal dtParm As DateTime) As String
        ' Callers cut the result by position: 0-3 for the year and 0-6 for "yyyy/MM". The date is
        ' written in the Gregorian calendar with "/", whatever the machine's culture.
        Try
            ' A fresh culture is built on each call so that "/" and the Gregorian year do not
            ' depend on the machine's settings.
            Dim cultureInfoEn As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("en-US", True)
            cultureInfoEn.DateTimeFormat.Calendar = New System.Globalization.GregorianCalendar()
            ' For example, 30 November 2011 gives "2011/11/30".
            Return dtParm.ToString("yyyy/MM/dd", cultureInfoEn)
        Catch ex As Exception
            Logger.WarnOut(System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Nothing, "", 0)
            Throw ex
        End Try
    End Function

#End Region

End Class
