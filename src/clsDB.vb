' Provides shared data-access helpers over Jet OLE DB connections to password-protected Access
' databases. OpenDB and CreateConnect open a connection, one from a given path and one under the
' application folder. The other query methods take that open connection, run commands on it and
' leave it open, and DisposeConnect closes it. GoogleAccountMst rows are read, counted, inserted,
' updated and deleted by AccountID and DivideNo; schedules come from tables named with the common
' DivideNo suffix, and ActionDate holds a processing date per DivideNo. Placeholders are
' positional ?, so the order of AddWithValue calls, not the parameter names, decides which value
' fills which slot.
Option Explicit On
Option Strict On

Imports gCalCommon.DS01
Imports gCalCommon.DS02
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class clsDB

    ''' <summary>
    ''' アクセスDB接続
    ''' </summary>
    ''' <param name="strDbPath">DBパス</param>
    ''' <param name="strPass">パスワード</param>
    ''' <returns>DBコネクション</returns>
    ''' <remarks>アクセスDBの接続オープン</remarks>
    Public Shared Function OpenDB(ByVal strDbPath As String, ByVal strPass As String) As OleDbConnection

        ' Any failure, including a wrong path or password, disposes the connection and returns
        ' Nothing instead of throwing, so callers must test the result.
        Dim Cn As New OleDbConnection()
        Try

            Dim MyConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;"
            MyConStr &= "Data Source=" & strDbPath & ";"
            MyConStr &= "Jet OLEDB:Database Password=" & strPass

            Cn.ConnectionString = MyConStr

            Cn.Open()

            ' The caller owns the returned open connection and releases it with DisposeConnect.
            Return Cn

        Catch pEx As Exception
            Cn.Dispose()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' DBのコネクションを解放します
    ''' </summary>
    ''' <param name="Cn">オープンされているコネクション</param>
    ''' <returns>結果</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function DisposeConnect(ByVal Cn As OleDbConnection) As Boolean

        ' Nothing is accepted, and the result is True in every case.
        If Not Cn Is Nothing Then
            Cn.Close()
            Cn.Dispose()
        End If
        Return True
    End Function

    Public Shared Function CreateConnect(ByVal strMdbName As String, ByVal strPassword As String) As OleDbConnection

        Dim returnDBconnection As New OleDbConnection()

        Dim MdbPath As String = String.Empty

        Try

            MdbPath = Windows.Forms.Application.StartupPath()

            ' Dropping a trailing backslash keeps one separator before DreamDBPath. For example,
            ' C:\app\ becomes C:\app, and then C:\app\ followed by DreamDBPath, with strMdbName
            ' appended directly after it and no separator added.
            If MdbPath.Substring(MdbPath.Length - 1) = "\" Then

                MdbPath = MdbPath.Substring(0, MdbPath.Length - 1)

            End If

            MdbPath = MdbPath & "\" & gCalCommon.clsCommon.DreamDBPath & strMdbName

            Dim MyConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;"
            MyConStr &= "Data Source=" & MdbPath & ";"
            MyConStr &= "Jet OLEDB:Database Password=" & strPassword


            returnDBconnection.ConnectionString = MyConStr
            returnDBconnection.Open()

            Return returnDBconnection

        Catch pEx As Exception

            ' Unlike OpenDB, a failure to open reaches the caller as an exception.
            Throw pEx

        End Try

    End Function

#Region " アクセスDB関連 "

    ''' <summary>
    ''' アカウントマスタ情報の取得
    ''' </summary>
    ''' <param name="Cn">コネクション</param>
    ''' <param name="strDivideNo">分割番号</param>
    ''' <returns>アカウントマスタの全行分が入ったTable</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetAccount(ByVal Cn As OleDbConnection, _
                         ByVal strDivideNo As String) As AccountMstDataTable

        Dim returnTable As New AccountMstDataTable

        Try

            Dim cmdRead As OleDbCommand = Cn.CreateCommand()
            cmdRead.CommandText = "SELECT AccountID, AccountPass, CalenderID, RemFg, RemMethod, RemTime, RemUnit, DivideNo, YukoFg" & _
                                  " FROM GoogleAccountMst" & _
                                  " WHERE DivideNo = ?"
            ' A null DivideNo is sent as an empty string, so it matches only rows whose DivideNo
            ' is an empty string, not all rows.
            cmdRead.Parameters.AddWithValue("@DivideNo", If(strDivideNo, String.Empty))

            Dim drReaderAccount As OleDbDataReader = cmdRead.ExecuteReader()

            ' Load fills the typed table with every matching row; a failing query throws to the
            ' caller.
            returnTable.Load(drReaderAccount)

            drReaderAccount.Close()
            cmdRead.Dispose()

            Return returnTable

        Catch pEx As Exception

            Throw pEx

        End Try

    End Function

    ''' <summary>
    ''' アカウントの挿入
    ''' </summary>
    ''' <param name="Cn">コネクション</param>
    ''' <param name="Dt">Dataテーブル</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function InsAccount(ByVal Cn As OleDbConnection, ByVal Dt As AccountMstDataTable) As Boolean
        Dim cmdRead As OleDbCommand = Cn.CreateCommand()

        ' Only the first row of Dt is written and any further rows are ignored; an empty table
        ' throws here before any SQL runs.
        Dim rowAccount As AccountMstRow = Dt(0)

        ' RemFg and YukoFg go into the statement text as values. The seven ? slots take, in order,
        ' AccountID, AccountPass, CalenderID, RemMethod, RemTime, RemUnit and DivideNo, which is
        ' the order of the AddWithValue calls below.
        cmdRead.CommandText = "INSERT INTO GoogleAccountMst (AccountID, AccountPass, CalenderID, RemFg, " & _
                              "RemMethod, RemTime, RemUnit, DivideNo, YukoFg)" & _
        "VALUES (?,?,?," & _
        rowAccount.RemFg & ",?,?,?," & _
        "?," & rowAccount.YukoFg & ")"
        cmdRead.Parameters.AddWithValue("@AccountID", rowAccount.AccountID)
        cmdRead.Parameters.AddWithValue("@AccountPass", rowAccount.AccountPass)
        cmdRead.Parameters.AddWithValue("@CalenderID", rowAccount.CalenderID)
        cmdRead.Parameters.AddWithValue("@RemMethod", rowAccount.RemMethod)
        cmdRead.Parameters.AddWithValue("@RemTime", rowAccount.RemTime)
        cmdRead.Parameters.AddWithValue("@RemUnit", rowAccount.RemUnit)
        cmdRead.Parameters.AddWithValue("@DivideNo", rowAccount.DivideNo)

        rowAccount = Nothing

        cmdRead.ExecuteNonQuery()
        cmdRead.Dispose()

        Return True
    End Function

    ''' <summary>
    ''' アカウント情報の更新
    ''' </summary>
    ''' <param name="Cn">コネクション</param>
    ''' <param name="Dt">Dataテーブル</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function UpdAccount(ByVal Cn As OleDbConnection, ByVal Dt As AccountMstDataTable, ByVal strBeforeID As String) As Boolean
        Dim cmdRead As OleDbCommand = Cn.CreateCommand()

        ' The row carries the new AccountID and strBeforeID the old one, so an account can be
        ' renamed. For example, a row with AccountID b and strBeforeID a moves a's settings to b.
        Dim rowAccount As AccountMstRow = Dt(0)

        ' Only the old ID's row under the row's DivideNo is updated; the same ID under another
        ' DivideNo is kept. DivideNo and YukoFg are left unchanged.
        cmdRead.CommandText = "UPDATE GoogleAccountMst SET AccountID = ?,AccountPass = ?," & _
            "CalenderID = ?,RemFg = " & rowAccount.RemFg & "," & _
            "RemMethod = ?,RemTime = ?,RemUnit = ? " & _
            "WHERE AccountID = ? AND DivideNo = ?"
        cmdRead.Parameters.AddWithValue("@AccountID", rowAccount.AccountID)
        cmdRead.Parameters.AddWithValue("@AccountPass", rowAccount.AccountPass)
        cmdRead.Parameters.AddWithValue("@CalenderID", rowAccount.CalenderID)
        cmdRead.Parameters.AddWithValue("@RemMethod", rowAccount.RemMethod)
        cmdRead.Parameters.AddWithValue("@RemTime", rowAccount.RemTime)
        cmdRead.Parameters.AddWithValue("@RemUnit", rowAccount.RemUnit)
        ' The six SET values fill the first six slots, so the old ID and DivideNo must be added
        ' last to reach the WHERE clause.
        cmdRead.Parameters.AddWithValue("@BeforeID", If(strBeforeID, String.Empty))
        cmdRead.Parameters.AddWithValue("@DivideNo", If(rowAccount.DivideNo, String.Empty))

        rowAccount = Nothing

        cmdRead.ExecuteNonQuery()
        cmdRead.Dispose()

        Return True
    End Function

    ''' <summary>
    ''' アカウントの削除
    ''' </summary>
    ''' <param name="Cn">コネクション</param>
    ''' <param name="strAccountID">アカウントID</param>
    ''' <param name="strDivideNo">分割番号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DelAccount(ByVal Cn As OleDbConnection, ByVal strAccountID As String, _
                                      ByVal strDivideNo As String) As Boolean

        Dim cmdRead As OleDbCommand = Cn.CreateCommand()

        cmdRead.CommandText = "DELETE FROM GoogleAccountMst WHERE AccountID = ?" & _
                              " AND DivideNo = ? "
        cmdRead.Parameters.AddWithValue("@AccountID", If(strAccountID, String.Empty))
        cmdRead.Parameters.AddWithValue("@DivideNo", If(strDivideNo, String.Empty))

        ' When no row matches, the delete raises no error, and True is returned either way.
        cmdRead.ExecuteNonQuery()
        cmdRead.Dispose()

        Return True
    End Function

    ''' <summary>
    ''' アカウントの件数取得
    ''' </summary>
    ''' <param name="strAccount">アカウントID</param>
    ''' <param name="Cn">コネクション</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetAccountCount(ByVal Cn As OleDbConnection, _
                                           ByVal strAccount As String, _
                                           ByVal strDivideNo As String) As Integer

        GetAccountCount = 0

        Dim cmdRead As OleDbCommand = Cn.CreateCommand()
        cmdRead.CommandText = "SELECT Count(AccountID) FROM GoogleAccountMst WHERE AccountID = ?" & _
                                " AND DivideNo = ?"
        cmdRead.Parameters.AddWithValue("@AccountID", If(strAccount, String.Empty))
        cmdRead.Parameters.AddWithValue("@DivideNo", If(strDivideNo, String.Empty))

        ' Count gives 0 when nothing matches; otherwise it gives the number of rows sharing that
        ' AccountID and DivideNo.
        GetAccountCount = CInt(cmdRead.ExecuteScalar())


        cmdRead.Dispose()

        Return GetAccountCount

    End Function

    ''' <summary>
    ''' 有効登録のアップデート
    ''' </summary>
    ''' <param name="Cn">Accessコネクション</param>
    ''' <param name="strAccountID">アカウントID</param>
    ''' <param name="strYukoFg">有効フラグ</param>
    ''' <param name="strDivideNo">分割番号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function UpdYukoFg(ByVal Cn As OleDbConnection, _
                                     ByVal strAccountID As String, _
                                     ByVal strYukoFg As String, _
                                     ByVal strDivideNo As String) As Boolean

        Dim cmdRead As OleDbCommand = Cn.CreateCommand()

        ' strYukoFg becomes part of the statement text. The update applies to that AccountID under
        ' strDivideNo only.
        cmdRead.CommandText = "UPDATE GoogleAccountMst SET YukoFg = " & _
                               strYukoFg & " WHERE AccountID = ? AND DivideNo = ?"
        cmdRead.Parameters.AddWithValue("@AccountID", If(strAccountID, String.Empty))
        cmdRead.Parameters.AddWithValue("@DivideNo", If(strDivideNo, String.Empty))

        ' True is returned whether or not a row matched; a failing statement throws instead.
        cmdRead.ExecuteNonQuery()
        cmdRead.Dispose()

        Return True

    End Function

    ''' <summary>
    ''' スケジュール情報の取得
    ''' </summary>
    ''' <param name="Cn">コネクション</param>
    ''' <param name="strDayFrom">From日付</param>
    ''' <param name="strDayTo">To日付</param>
    ''' <returns>スケジュールマスタの全行分が入ったTable</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetSchedule(ByVal Cn As OleDbConnection, _
                         ByVal strDayFrom As String, ByVal strDayTo As String) As ScheduleDataTable

        Dim returnTable As New ScheduleDataTable
        Dim cmdRead As OleDbCommand = Cn.CreateCommand()

        '削除されてない通常のスケジュールの取得
        cmdRead.CommandText = String.Format("SELECT " & _
                          "スケジュールマスタ.顧客番号, " & _
                          "顧客マスタ.氏名, " & _
                          "ルールNo, " & _
                          "スケジュール名, " & _
                          "予定日, " & _
                          "対応日, " & _
                          "指定時間, " & _
                          "アクションマスタ.アクション名, " & _
                          "スケジュールマスタ.メモ, " & _
                          "要求事項, " & _
                          "発言内容, " & _
                          "対応予定, " & _
                          "スケジュールランク " & _
                          "FROM  (スケジュールマスタ{0} AS スケジュールマスタ INNER JOIN 顧客マスタ{0} AS 顧客マスタ ON スケジュールマスタ.顧客番号 = 顧客マスタ.顧客番号) " & _
                          "LEFT  OUTER JOIN アクションマスタ{0} AS アクションマスタ ON スケジュールマスタ.アクションNo = アクションマスタ.アクションNo " & _
                          "WHERE 予定日 BETWEEN ? AND ? AND ルールNO < 0 " _
                        , gCalCommon.clsCommon.DivideNo)
        ' BETWEEN includes both end values; a null bound is sent as an empty string.
        cmdRead.Parameters.AddWithValue("@DayFrom", If(strDayFrom, String.Empty))
        cmdRead.Parameters.AddWithValue("@DayTo", If(strDayTo, String.Empty))

        Dim drReaderSch As OleDbDataReader = cmdRead.ExecuteReader()
        returnTable.Load(drReaderSch)

        '削除されてないルールスケジュールの取得
        cmdRead.CommandText = String.Format("SELECT " & _
                          "ルールNo, " & _
                          "スケジュール名, " & _
                          "予定日, " & _
                          "指定時間, " & _
                          "アクションマスタ.アクション名, " & _
                          "要求事項, " & _
                          "発言内容, " & _
                          "対応予定, " & _
                          "スケジュールランク, " & _
                          "COUNT(ルールNo) AS 件数 " & _
                          "FROM  スケジュールマスタ{0} AS スケジュールマスタ " & _
                          "LEFT OUTER JOIN アクションマスタ{0} AS アクションマスタ ON スケジュールマスタ.アクションNo = アクションマスタ.アクションNo " & _
                          "WHERE 予定日 BETWEEN ? AND ? AND ルールNO > 0 " & _
                          "GROUP BY ルールNo, " & _
                          "スケジュール名, " & _
                          "予定日, " & _
                          "指定時間, " & _
                          "アクションマスタ.アクション名, " & _
                          " 要求事項, " & _
                          "発言内容, " & _
                          "対応予定, " & _
                          "スケジュールランク " _
                        , gCalCommon.clsCommon.DivideNo)

        drReaderSch = cmdRead.ExecuteReader()
        ' The rule rows are loaded into the same table as the ordinary rows, so one table holds
        ' both kinds.
        returnTable.Load(drReaderSch)

        drReaderSch.Close()
        cmdRead.Dispose()

        Return returnTable

    End Function

    ''' <summary>
    ''' 更新日付情報を返します
    ''' </summary>
    ''' <param name="Cn">コネクション</param>
    ''' <returns>更新日付マスタが入ったTable</returns>
    ''' <remarks></remarks>
    Public Shared Function GetActionDate(ByVal Cn As OleDbConnection, ByVal strDivideNo As String) As DataTable

        Dim dtReturn As New DataTable
        Dim cmdRead As OleDbCommand = Cn.CreateCommand()

        cmdRead.CommandText = "SELECT Upddt FROM ActionDate WHERE  DivideNo = ?"
        cmdRead.Parameters.AddWithValue("@DivideNo", If(strDivideNo, String.Empty))

        Dim drReaderSch As OleDbDataReader = cmdRead.ExecuteReader

        ' The table is built by hand with a single DateTime column; with no ActionDate row for the
        ' DivideNo, it comes back with that column and zero rows.
        dtReturn.Columns.Add("Upddt", Type.GetType("System.DateTime"))
        While drReaderSch.Read()
            dtReturn.Rows.Add(drReaderSch("Upddt"))
        End While

        drReaderSch.Close()
        cmdRead.Dispose()

        Return dtReturn

    End Function

    ''' <summary>
    ''' 処理日付の更新
    ''' </summary>
    ''' <param name="Cn">コネクション</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function UpdActionDate(ByVal Cn As OleDbConnection, ByVal strDivideNo As String, ByVal dtnow As String) As Boolean

        Dim cmdRead As OleDbCommand = Cn.CreateCommand()

        ' Every row with that DivideNo gets the new date. When none exists, nothing changes and
        ' True is still returned, so InsActionDate is what creates the first row for a DivideNo.
        cmdRead.CommandText = "UPDATE ActionDate SET Upddt = ? WHERE DivideNo = ?"
        cmdRead.Parameters.AddWithValue("@Upddt", If(dtnow, String.Empty))
        cmdRead.Parameters.AddWithValue("@DivideNo", If(strDivideNo, String.Empty))

        cmdRead.ExecuteNonQuery()
        cmdRead.Dispose()

        Return True
    End Function

    ''' <summary>
    ''' 処理日付クリア行追加
    ''' </summary>
    ''' <param name="Cn">コネクション</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function InsActionDate(ByVal Cn As OleDbConnection, _
                                          ByVal strDivideNo As String, ByVal dtnow As String) As Boolean

        Dim cmdRead As OleDbCommand = Cn.CreateCommand()

        ' The value order, date then DivideNo, follows the column list.
        cmdRead.CommandText = "INSERT INTO ActionDate (Upddt, DivideNo) VALUES (?,?)"
        cmdRead.Parameters.AddWithValue("@Upddt", If(dtnow, String.Empty))
        cmdRead.Parameters.AddWithValue("@DivideNo", If(strDivideNo, String.Empty))

        cmdRead.ExecuteNonQuery()
        cmdRead.Dispose()

        Return True
    End Function

#End Region

End Class
