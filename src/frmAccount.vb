' Provides a dialog for adding, editing or deleting one account record, chosen by ShowMode, which
' is read along with dtParm and AccountID when the form loads. Loading fills the two reminder
' combo boxes, sets the commit button caption and enables controls for the mode, then hands dtParm
' to AccountMstBindingSource. The commit button validates the text boxes and opens a connection to
' the Access database. It checks for a duplicate account name in add mode, and in edit mode when
' the name changed, then calls clsDB to insert, update or delete. The account text box is filtered
' on every change to drop the characters listed in EMAILADDRESS_PROHIBITION_CHARS and line breaks.
Option Strict On
Option Explicit On
Option Infer Off

Imports Microsoft.VisualBasic

Imports gCalCommon
Public Class frmAccount

#Region "定数"
    ''メールアドレス禁則文字列(0x20〜0x2fまで;<=>?@、0x3a〜0x3fまで[\]^_`、0x7b〜0x7eまで{|}~ のコード表に載っているもの)
    Private Const EMAILADDRESS_PROHIBITION_CHARS As String = "[!:;\""#$&()|`{*}<>!?'^~=%/+, ]"
    ''' <summary>
    ''' Each mode word is both the commit button caption and part of the result messages, e.g.
    ''' MODE_UPD gives the caption 編集, the message アカウントを編集しました。 and the title 編集処理.
    ''' </summary>
    Private Const MODE_ADD As String = "登録"
    Private Const MODE_UPD As String = "編集"
    Private Const MODE_DEL As String = "削除"
#End Region

#Region "変数宣言"
    ''' <summary>
    ''' Written by TextInputCheck on the first failed rule and read by cmdUp_Click to show the
    ''' message and move focus to the offending box.
    ''' </summary>
    Private mErrMsg As String
    Private objTxtControl As TextBox
#End Region

#Region "エンティティ"

    ''' <summary>
    ''' パラメータ
    ''' </summary>
    ''' <remarks></remarks>
    Private MdtParam As DS01.AccountMstDataTable
    ''' <summary>
    ''' Typed table passed to InsAccount and UpdAccount as the record to write; in edit mode its
    ''' first row's RemFg sets the reminder controls' initial state, so edit mode needs it assigned
    ''' with at least one row before the form loads.
    ''' </summary>
    Public Property dtParm() As DS01.AccountMstDataTable
        Set(ByVal Value As DS01.AccountMstDataTable)
            MdtParam = Value
        End Set
        Get
            Return (MdtParam)
        End Get
    End Property

    ''' <summary>
    ''' 表示モード
    ''' </summary>
    ''' <remarks></remarks>
    Private MintShowMode As clsCommon.ShowMode
    ''' <summary>
    ''' Read in InitControl during Load and again on commit to pick the caption, enabled controls
    ''' and database action; the reminder checkbox handler also consults it.
    ''' </summary>
    Public Property ShowMode() As clsCommon.ShowMode
        Set(ByVal Value As clsCommon.ShowMode)
            MintShowMode = Value
        End Set
        Get
            Return (MintShowMode)
        End Get
    End Property

    ''' <summary>
    ''' アカウントID
    ''' </summary>
    ''' <remarks></remarks>
    Private MstrAccountID As String
    ''' <summary>
    ''' Account name as it was when the form opened: edit mode compares the trimmed text box against
    ''' it to decide whether a duplicate check is needed, and passes it to UpdAccount to identify
    ''' the record.
    ''' </summary>
    Public Property AccountID() As String
        Set(ByVal Value As String)
            MstrAccountID = Value
        End Set
        Get
            Return (MstrAccountID)
        End Get
    End Property

#End Region

#Region "コントロールイベント"

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmAccount_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            'コントロール初期化
            InitControl()
            ' InitControl has already filled the combos when the table becomes the binding
            ' source's data; with no table the form still shows but nothing is attached.
            If dtParm IsNot Nothing Then
                'バインドソース指定
                AccountMstBindingSource.DataSource = dtParm
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message _
                      , "@dream" _
                      , MessageBoxButtons.OK _
                      , MessageBoxIcon.Error)
            Logger.WarnOut("[frmAccount_Load]" _
                        , ex _
                        , Nothing _
                        , "" _
                        , 0)
        End Try

    End Sub

    ''' <summary>
    ''' 更新ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Dim strMsg As String = String.Empty
        Dim cn As System.Data.OleDb.OleDbConnection = Nothing
        Dim intCnt As Integer
        Try
            ' The form stays disabled with a wait cursor for the whole operation; the Finally
            ' block restores both.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            'テキスト入力チェック
            If TextInputCheck() = False Then
                MessageBox.Show(Me _
                                , mErrMsg _
                                , "入力エラー" _
                                , MessageBoxButtons.OK _
                                , MessageBoxIcon.Error)

                'エラーのあったテキストボックスにフォーカスする
                objTxtControl.Select()
                ' Validation failure leaves before any connection is opened and keeps the form
                ' open.
                Exit Try
            End If

            'コネクト作成
            cn = clsDB.CreateConnect("GoogleCalenderDB.mdb" _
                                     , "DB_PASSWORD_PLACEHOLDER")
            'モード毎の処理
            Select Case ShowMode
                Case clsCommon.ShowMode.cAdd
                    '登録処理
                    strMsg = MODE_ADD
                    '条件一致件数
                    intCnt = clsDB.GetAccountCount(cn _
                                                   , txtAccount.Text.Trim _
                                                   , clsCommon.DivideNo)
                    ' A count above zero for the trimmed name under clsCommon.DivideNo means the
                    ' name already exists, so the insert is skipped and the form stays open.
                    If intCnt > 0 Then
                        MessageBox.Show(Me _
                                                          , "同じアカウント名が既に登録されています。" _
                                                          , "登録処理" _
                                                          , MessageBoxButtons.OK _
                                                          , MessageBoxIcon.Information)
                        Exit Try
                    End If

                    '挿入
                    clsDB.InsAccount(cn _
                                     , MdtParam)

                ' The duplicate check runs only when the trimmed name differs from AccountID, so
                ' saving under the same name does not count the record itself; e.g. opening 'abc'
                ' and saving 'abc' skips the count, while renaming to 'xyz' requires no existing
                ' 'xyz'.
                Case clsCommon.ShowMode.cEdt
                    '編集処理
                    strMsg = MODE_UPD
                    'アカウントが変更されている場合    
                    If txtAccount.Text.Trim.Equals(MstrAccountID) = False Then
                        '条件一致件数
                        intCnt = clsDB.GetAccountCount(cn _
                                                       , txtAccount.Text.Trim _
                                                       , clsCommon.DivideNo)
                        If intCnt > 0 Then
                            MessageBox.Show(Me _
                                                              , "同じアカウント名が既に登録されています。" _
                                                              , "編集処理" _
                                                              , MessageBoxButtons.OK _
                                                              , MessageBoxIcon.Information)
                            Exit Try
                        End If
                    End If

                    '更新
                    clsDB.UpdAccount(cn _
                                     , MdtParam _
                                     , MstrAccountID)

                ' Deletion keys on the trimmed text box and DivideNo rather than AccountID; the
                ' text box is disabled in this mode, so the user cannot change it. Answering No
                ' leaves the form open without a message.
                Case clsCommon.ShowMode.cDlt
                    '削除処理
                    strMsg = MODE_DEL
                    If MessageBox.Show(Me _
                                      , "@dreamからアカウントを削除します。よろしいですか？" _
                                      , "削除処理" _
                                      , MessageBoxButtons.YesNo _
                                      , MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        '削除
                        clsDB.DelAccount(cn _
                                         , txtAccount.Text.Trim _
                                         , clsCommon.DivideNo)
                    Else

                        Exit Try

                    End If

            End Select

            ' Reached only when the chosen branch finished without Exit Try or an exception; the
            ' form then closes.
            MessageBox.Show(Me _
                            , String.Format("アカウントを{0}しました。", strMsg) _
                            , String.Format("{0}処理", strMsg) _
                            , MessageBoxButtons.OK _
                            , MessageBoxIcon.Information)

            Me.Close()

        Catch ex As Exception
            ' When the exception comes from a mode branch, strMsg already names it, e.g. a failing
            ' update reports 編集処理に失敗しました。; the form stays open.
            MessageBox.Show(Me _
                        , String.Format("{0}処理に失敗しました。", strMsg) _
                        , String.Format("{0}エラー", strMsg) _
                        , MessageBoxButtons.OK _
                        , MessageBoxIcon.Error)
            Logger.WarnOut("[cmdUp_Click]" _
                        , ex _
                        , Nothing _
                        , "" _
                        , 0)

        Finally

            ' Finally also runs after Me.Close and after each Exit Try.
            'コネクト廃棄
            clsDB.DisposeConnect(cn)
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        End Try


    End Sub

    ''' <summary>
    ''' 戻るボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdRe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRe.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 「使用する」チェック変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkReminder_CheckedChanged(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) Handles chkReminder.CheckedChanged

        ' In delete mode the reminder options stay disabled whatever the checkbox value becomes.
        If ShowMode <> clsCommon.ShowMode.cDlt Then
            EnableRemControl(chkReminder.Checked)
        End If
    End Sub

    Private Sub txtAccount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAccount.TextChanged

        txtAccount.Text = DeleteProhibitionChar(txtAccount.Text)

    End Sub

#End Region

#Region "コントロール制御"

    ''' <summary>
    ''' コントロールの初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitControl()

        ' The combo lists are built first, in every mode, before mode-specific enabling.
        Call SetCmb()


        'タイトル制御
        Select Case ShowMode

            Case clsCommon.ShowMode.cAdd    '追加
                'ボタン
                cmdUp.Text = MODE_ADD
                '操作可能コントロール
                EnableControl(clsCommon.ShowMode.cAdd)

            Case clsCommon.ShowMode.cEdt    '編集
                'ボタン
                cmdUp.Text = MODE_UPD
                '操作可能コントロール
                EnableControl(clsCommon.ShowMode.cEdt)

            Case clsCommon.ShowMode.cDlt    '削除
                'ボタン
                cmdUp.Text = MODE_DEL
                '操作可能コントロール
                EnableControl(clsCommon.ShowMode.cDlt)

        End Select

    End Sub

    ''' <summary>
    ''' モード毎のコントロール操作制御
    ''' </summary>
    ''' <param name="mode"></param>
    ''' <remarks></remarks>
    Private Sub EnableControl(ByVal mode As clsCommon.ShowMode)

        Select Case mode

            ' Add mode leaves the text boxes' Enabled state untouched and disables the reminder
            ' options until the checkbox is ticked.
            Case clsCommon.ShowMode.cAdd    '追加

                'リマインダオプション
                EnableRemControl(False)

            ' Edit mode reads RemFg of dtParm's first row through CBool, so dtParm must be
            ' non-null and non-empty here; a true result enables the reminder options.
            Case clsCommon.ShowMode.cEdt    '編集

                '全項目操作可能
                txtAccount.Enabled = True
                txtCalenderID.Enabled = True
                txtPassword.Enabled = True

                'リマインダオプション
                EnableRemControl(CBool(dtParm.Item(0).RemFg))

            ' Delete mode also disables the checkbox itself, so the reminder options cannot be
            ' switched back on.
            Case clsCommon.ShowMode.cDlt    '削除

                '全項目操作不可
                txtAccount.Enabled = False
                txtCalenderID.Enabled = False
                txtPassword.Enabled = False

                'リマインダオプション
                EnableRemControl(False)
                chkReminder.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' リマインダオプション制御
    ''' </summary>
    ''' <param name="blnValue"></param>
    ''' <remarks></remarks>
    Private Sub EnableRemControl(ByVal blnValue As Boolean)

        'リマインダオプション
        cmbMethod.Enabled = blnValue
        ' Method, unit and time are always switched together; the checkbox itself is never touched
        ' here.
        cmbUnit.Enabled = blnValue
        txtTime.Enabled = blnValue

    End Sub

    ''' <summary>
    ''' コンボボックスのセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCmb()

        Dim dt As New DataTable
        Dim row As DataRow
        Dim i As Integer
        ' Each row pairs a stored code with its display text, so cmbMethod.SelectedValue yields
        ' '0', '1' or '2' as a string.
        Dim strMethod(,) As String = {{"0", "メール"}, {"1", "モバイル"}, {"2", "ポップアップ"}}

        ''通知手段のデータソースをつくる
        dt.Columns.Add("value", GetType(String))
        dt.Columns.Add("disp", GetType(String))

        For i = 0 To strMethod.GetLength(0) - 1
            row = dt.NewRow
            row.Item("value") = strMethod(i, 0)
            row.Item("disp") = strMethod(i, 1)
            dt.Rows.Add(row)
        Next
        dt.AcceptChanges()
        ''通知手段にデータソースをセット
        With cmbMethod
            .DataSource = dt
            .DisplayMember = "disp"
            .ValueMember = "value"
            ' DropDownList limits the combo to the listed items, so no free text can be entered.
            .DropDownStyle = ComboBoxStyle.DropDownList
        End With

        ''続いて単位のデータソースをつくる
        dt = New DataTable
        ' A new table is created instead of reusing the first, since cmbMethod still holds that
        ' one as its data source; unit codes run '0' to '3' for minutes, hours, days and weeks.
        Dim strUnit(,) As String = {{"0", "分"}, {"1", "時間"}, {"2", "日"}, {"3", "週間"}}
        dt.Columns.Add("value", GetType(String))
        dt.Columns.Add("disp", GetType(String))

        For i = 0 To strUnit.GetLength(0) - 1
            row = dt.NewRow
            row.Item("value") = strUnit(i, 0)
            row.Item("disp") = strUnit(i, 1)
            dt.Rows.Add(row)
        Next
        dt.AcceptChanges()
        ''単位にデータソースをセット
        With cmbUnit
            .DataSource = dt
            .DisplayMember = "disp"
            .ValueMember = "value"
            .DropDownStyle = ComboBoxStyle.DropDownList
        End With

    End Sub

    ''' <summary>
    ''' テキスト入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function TextInputCheck() As Boolean

        'アカウント
        If txtAccount.Text.Length = 0 Then
            ' Checks run in a fixed order and the first failure wins, so an empty account is
            ' reported before any password problem. Lengths are taken on the raw text, but the
            ' account box cannot keep spaces because its TextChanged filter removes them.
            mErrMsg = "アカウントが未入力です。"
            objTxtControl = txtAccount
            Return False
        End If

        'パスワード
        If txtPassword.Text.Length = 0 Then
            mErrMsg = "パスワードが未入力です。"
            objTxtControl = txtPassword
            Return False
        End If

        'パスワード文字数
        If txtPassword.Text.Length < 6 Then
            ' A five-character password such as 'abc12' passes the empty check but fails here; six
            ' or more passes.
            mErrMsg = "パスワードは6文字以上で入力して下さい。"
            objTxtControl = txtPassword
            Return False
        End If

        'カレンダーID
        If txtCalenderID.Text.Length = 0 Then
            mErrMsg = "カレンダーIDが未入力です。"
            objTxtControl = txtCalenderID
            Return False
        End If

        ' All four checks passed; mErrMsg and objTxtControl keep whatever an earlier failure set.
        Return True

    End Function

    ''' <summary>
    ''' 禁則文字列の削除
    ''' </summary>
    ''' <param name="strChar"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DeleteProhibitionChar(ByVal strChar As String) As String

        Dim i As Long
        Dim strBuf As String = strChar

        ' Walks the constant one character at a time with 1-based Mid and removes every occurrence
        ' of each, including the enclosing '[' and ']', so the constant acts as a plain character
        ' list; the repeated '!' only repeats a removal.
        For i = 1 To EMAILADDRESS_PROHIBITION_CHARS.Length
            strBuf = Replace(strBuf, Mid(EMAILADDRESS_PROHIBITION_CHARS, CInt(i), 1), String.Empty)
            ' A Nothing result from Replace is turned back into an empty string so the next pass
            ' and DeleteCrlf always receive a string.
            If IsNothing(strBuf) Then
                strBuf = String.Empty
            End If
        Next

        ' Line breaks are stripped after the listed characters, so a pasted 'abc' followed by CR
        ' LF ends up as 'abc'.
        Return DeleteCrlf(strBuf)

    End Function


    ''' <summary>
    ''' 改行コードの削除
    ''' </summary>
    ''' <param name="strAddr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DeleteCrlf(ByVal strAddr As String) As String

        Dim strBuf As String = String.Empty

        '改行コードの削除(CRLF)
        strBuf = Replace(strAddr, Chr(13), String.Empty)
        ' CR and LF are removed separately, so lone CRs or LFs disappear as well as CRLF pairs.
        strBuf = Replace(strBuf, Chr(10), String.Empty)

        ' Guarantees a non-null return so the TextChanged handler can assign it straight back to
        ' the text box.
        If IsNothing(strBuf) Then
            strBuf = String.Empty
        End If

        Return strBuf.ToString
    End Function

#End Region
End Class
