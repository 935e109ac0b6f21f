' Stand-in for the sync program (plugin\gCalsynchro.exe), which is not to be had here. It talks
' to no network: its Google Calendar is the folder data\calendar\ beside it, one XML file of
' CalendarFormat rows per calendar ID. Started with "dream", it reads the three files that
' GoogleCalendar.exe exports to data\ and, for each account, removes the events on the dates
' DelData.xml lists for it, adds the events of Calendar.xml and keeps GdataHistory.mdb's
' ScheduleHistory in step, so the next sync hands those events back as deletion history.
' Exit codes: 0 done, 20 a file missing, 99 some accounts failed (ErrAcount.xml), -1 failed.
Imports Mono.Data.Sqlite

Module gCalsynchro

    ' Started as "...\plugin\gCalsynchro.exe", its location keeps the backslashes: turn them into "/".
    Private ReadOnly DataPath As String = Path.Combine(Path.GetDirectoryName( _
        Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, "/"c)), "data")

    Function Main(ByVal args As String()) As Integer
        Try
            For Each strName As String In {"Account.xml", "Calendar.xml", "DelData.xml"}
                If Not File.Exists(Path.Combine(DataPath, strName)) Then Return 20
            Next
            Dim dtAccount As New DS01.AccountMstDataTable
            dtAccount.ReadXml(Path.Combine(DataPath, "Account.xml"))
            Dim dtCalendar As New DS02.CalendarFormatDataTable
            dtCalendar.ReadXml(Path.Combine(DataPath, "Calendar.xml"))
            Dim dtDel As New DS01.ScheduleHistoryDataTable
            dtDel.ReadXml(Path.Combine(DataPath, "DelData.xml"))
            For i As Integer = 0 To dtDel.Rows.Count - 1
                dtDel(i).AccountID = clsEncryption.TripleDecryptString(dtDel(i).AccountID)
            Next

            Dim dtErr As New DS01.AccountMstDataTable
            Dim strErrFile As String = Path.Combine(DataPath, "ErrAcount.xml")
            File.Delete(strErrFile)

            Using cn As New SqliteConnection("Data Source=" & Path.Combine(DataPath, "GdataHistory.mdb") & ";FailIfMissing=True")
                cn.Open()
                For i As Integer = 0 To dtAccount.Rows.Count - 1
                    Dim strAccount As String = clsEncryption.TripleDecryptString(dtAccount(i).AccountID)
                    Dim strCalendar As String = clsEncryption.TripleDecryptString(dtAccount(i).CalenderID)
                    Dim delDates As List(Of String) = dtDel.Rows.Cast(Of DS01.ScheduleHistoryRow) _
                        .Where(Function(r) r.AccountID = strAccount) _
                        .Select(Function(r) r.ScheduleDate).Distinct().ToList()
                    Try
                        WriteCalendar(strCalendar, delDates, dtCalendar)
                    Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException _
                                               OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is NotSupportedException
                        dtErr.ImportRow(dtAccount(i))
                        Continue For
                    End Try
                    WriteHistory(cn, strAccount, strCalendar, dtAccount(i).DivideNo, delDates, dtCalendar)
                Next
            End Using

            If dtErr.Rows.Count > 0 Then
                dtErr.WriteXml(strErrFile)
                Return 99
            End If
            Return 0
        Catch ex As Exception
            Logger.WarnOut("[gCalsynchro]", ex, Nothing, "", 0)
            Return -1
        End Try
    End Function

    ''' <summary>Removes the events on the deleted dates from the calendar's file, then adds the new ones.</summary>
    Private Sub WriteCalendar(ByVal strCalendar As String, ByVal delDates As List(Of String), ByVal dtNew As DS02.CalendarFormatDataTable)
        Directory.CreateDirectory(Path.Combine(DataPath, "calendar"))
        Dim strFile As String = Path.Combine(DataPath, "calendar", strCalendar & ".xml")
        Dim dtEvents As New DS02.CalendarFormatDataTable
        If File.Exists(strFile) Then dtEvents.ReadXml(strFile)
        For Each row As DS02.CalendarFormatRow In dtEvents.Rows.Cast(Of DS02.CalendarFormatRow).ToList()
            If delDates.Contains(row.予定日) Then dtEvents.Rows.Remove(row)
        Next
        For Each row As DataRow In dtNew.Rows
            dtEvents.ImportRow(row)
        Next
        dtEvents.WriteXml(strFile)
    End Sub

    ''' <summary>Drops the history of the removed events and records each added one.</summary>
    Private Sub WriteHistory(ByVal cn As SqliteConnection, ByVal strAccount As String, ByVal strCalendar As String, _
                             ByVal strDivideNo As String, ByVal delDates As List(Of String), ByVal dtNew As DS02.CalendarFormatDataTable)
        Using tran As SqliteTransaction = cn.BeginTransaction()
            For Each strDate As String In delDates
                Execute(cn, "DELETE FROM ScheduleHistory WHERE AccountID = ? AND DivideNo = ? AND ScheduleDate = ?", strAccount, strDivideNo, strDate)
            Next
            For i As Integer = 0 To dtNew.Rows.Count - 1
                Execute(cn, "INSERT INTO ScheduleHistory (AccountID, CalenderID, ScheduleDate, DivideNo) VALUES (?, ?, ?, ?)", _
                        strAccount, strCalendar, dtNew(i).予定日, strDivideNo)
            Next
            tran.Commit()
        End Using
    End Sub

    Private Sub Execute(ByVal cn As SqliteConnection, ByVal strSql As String, ByVal ParamArray values As Object())
        Using cmd As SqliteCommand = cn.CreateCommand()
            cmd.CommandText = strSql
            For Each value As Object In values
                cmd.Parameters.Add(New SqliteParameter() With {.Value = value})
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
