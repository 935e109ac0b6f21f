Option Explicit On
Option Strict On

Imports gCalCommon.DS01
Imports System.Data.OleDb

Public Class clsHistoryDb

#Region " 同期履歴DB関連 "

    ''' <summary>
    ''' 削除対象スケジュール(同期履歴)の取得
    ''' </summary>
    ''' <param name="Cn">GdataHistory.mdbのコネクション</param>
    ''' <param name="strDayFrom">From日付</param>
    ''' <param name="strDayTo">To日付</param>
    ''' <param name="strAccountID">アカウントID</param>
    ''' <param name="strDivideNo">分割番号</param>
    ''' <returns>アカウント・分割番号が一致し、予定日が期間内の履歴</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDelSchedule(ByVal Cn As OleDbConnection, _
                                          ByVal strDayFrom As String, ByVal strDayTo As String, _
                                          ByVal strAccountID As String, ByVal strDivideNo As String) As ScheduleHistoryDataTable

        Dim returnTable As New ScheduleHistoryDataTable
        ' Cn must already be open. The command runs on it, and the caller keeps ownership of the
        ' connection.
        Dim cmdRead As OleDbCommand = Cn.CreateCommand()

        ' OLE DB binds each "?" by position, not by the names given below. The AddWithValue calls
        ' must therefore stay in the order AccountID, DivideNo, From, To. BETWEEN includes both
        ' ends of the range.
        cmdRead.CommandText = "SELECT AccountID, CalenderID, ScheduleDate, DivideNo FROM ScheduleHistory" & _
                              " WHERE AccountID = ? AND DivideNo = ? AND ScheduleDate BETWEEN ? AND ?"
        ' Nothing becomes an empty string, so a missing argument matches only rows whose value is
        ' empty, not every row.
        cmdRead.Parameters.AddWithValue("@AccountID", If(strAccountID, String.Empty))
        cmdRead.Parameters.AddWithValue("@DivideNo", If(strDivideNo, String.Empty))
        cmdRead.Parameters.AddWithValue("@DayFrom", If(strDayFrom, String.Empty))
        cmdRead.Parameters.AddWithValue("@DayTo", If(strDayTo, String.Empty))

        Dim drReader As OleDbDataReader = cmdRead.ExecuteReader()
        ' Load fills the typed table's columns by matching the selected column names, so the
        ' SELECT list must keep these four names. A query with no matches gives an empty table.
        returnTable.Load(drReader)

        drReader.Close()
        cmdRead.Dispose()

        Return returnTable

    End Function

#End Region

End Class
