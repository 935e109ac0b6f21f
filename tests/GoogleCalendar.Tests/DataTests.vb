Imports GoogleCalendar

''' <summary>clsDB and clsHistoryDb on the stand-in databases, through the Jet stand-in.</summary>
Public Class DataTests

    ''' <summary>
    ''' Each test starts from freshly built account and host databases with an empty divide number,
    ''' so rows written by one test never carry into the next.
    ''' </summary>
    Public Sub New()
        TestDb.Start(String.Empty)
    End Sub

    ''' <summary>
    ''' Builds a one-row account table in the shape that clsDB's insert and update take. The
    ''' password has six characters, and the calendar ID is the ID with "cal-" in front, so a test
    ''' can tell that a stored calendar ID came from this row.
    ''' </summary>
    Private Shared Function OneAccount(ByVal strID As String, ByVal strDivideNo As String) As DS01.AccountMstDataTable
        Dim dt As New DS01.AccountMstDataTable
        Dim row As DS01.AccountMstRow = dt.NewAccountMstRow
        row.AccountID = strID
        row.AccountPass = "abcdef"
        row.CalenderID = "cal-" & strID
        row.DivideNo = strDivideNo
        dt.AddAccountMstRow(row)
        Return dt
    End Function

    <Fact>
    Public Sub AddedAccountIsListedAndCountedUnderItsDivideNumberOnly()
        Dim cn = clsDB.CreateConnect("GoogleCalenderDB.mdb", "DB_PASSWORD_PLACEHOLDER")
        Try
            clsDB.InsAccount(cn, OneAccount("new@example.com", "2"))

            ' Reads the row back under the divide number it was added with. Single fails the test
            ' if the ID is missing there or appears twice.
            Dim added As DS01.AccountMstRow = clsDB.GetAccount(cn, "2").Select("AccountID = 'new@example.com'").Cast(Of DS01.AccountMstRow).Single()
            Assert.Equal("cal-new@example.com", added.CalenderID)
            ' Fields that OneAccount never sets come back with defaults: YukoFg as the text False
            ' and RemMethod as an empty string.
            Assert.Equal("False", added.YukoFg)
            Assert.Equal(String.Empty, added.RemMethod)
            ' The listing for the empty divide number holds two rows. The counts below show that
            ' the new row is found only under its own divide number.
            Assert.Equal(2, clsDB.GetAccount(cn, String.Empty).Rows.Count)
            Assert.Equal(1, clsDB.GetAccountCount(cn, "new@example.com", "2"))
            Assert.Equal(0, clsDB.GetAccountCount(cn, "new@example.com", String.Empty))
        Finally
            clsDB.DisposeConnect(cn)
        End Try
    End Sub

    <Fact>
    Public Sub EditRenamesDeleteKeepsOtherDivideNumbersAndYukoFgIsSaved()
        ' Rebuilds the account database with one extra row. It has the same ID as a seeded account
        ' but sits under divide number 2, with a different password and flag, so edits made under
        ' one divide number can be seen to leave it alone.
        TestDb.Make(TestDb.DbFolder, "GoogleCalenderDB", "INSERT INTO GoogleAccountMst VALUES ('sato@example.com', 'other9', 'sato-2', FALSE, '', '', '', '2', TRUE);")
        Dim cn = clsDB.CreateConnect("GoogleCalenderDB.mdb", "DB_PASSWORD_PLACEHOLDER")
        Try
            ' Clears the flag under the empty divide number only. The row with the same ID under
            ' divide number 2 must keep True, as checked below.
            clsDB.UpdYukoFg(cn, "sato@example.com", "False", String.Empty)
            ' UpdAccount takes the old ID as its last argument and renames that row in place, so
            ' the listing below has the new ID and not the old one.
            clsDB.UpdAccount(cn, OneAccount("sato2@example.com", String.Empty), "sato@example.com")
            Dim ids = clsDB.GetAccount(cn, String.Empty).Select().Select(Function(r) r("AccountID").ToString()).ToList()
            ' Assert.Equal compares the two sequences item by item, so the listing order is part
            ' of the expectation.
            Assert.Equal({"sato2@example.com", "suzuki@example.com"}, ids)
            Dim other As DS01.AccountMstRow = clsDB.GetAccount(cn, "2").Select("AccountID = 'sato@example.com'").Cast(Of DS01.AccountMstRow).Single()
            Assert.Equal({"other9", "True"}, {other.AccountPass, other.YukoFg})

            ' A delete under divide number 2 removes nothing here, because the count under the
            ' empty divide number stays 1. Only the delete with the matching divide number takes
            ' the row away.
            clsDB.DelAccount(cn, "suzuki@example.com", "2")
            Assert.Equal(1, clsDB.GetAccountCount(cn, "suzuki@example.com", String.Empty))
            clsDB.DelAccount(cn, "suzuki@example.com", String.Empty)
            Assert.Equal(0, clsDB.GetAccountCount(cn, "suzuki@example.com", String.Empty))

            ' Clears the flag on an account listed under divide number 2, read back as row 0 of
            ' that listing.
            clsDB.UpdYukoFg(cn, "takahashi@example.com", "False", "2")
            Assert.Equal("False", clsDB.GetAccount(cn, "2")(0).YukoFg)
        Finally
            clsDB.DisposeConnect(cn)
        End Try
    End Sub

    <Fact>
    Public Sub LastRunTimeIsInsertedOnceThenUpdated()
        Dim cn = clsDB.CreateConnect("GoogleCalenderDB.mdb", "DB_PASSWORD_PLACEHOLDER")
        Try
            ' The action-date table starts empty, so the first write has to be the insert. The
            ' updates then change that one row instead of adding more.
            Assert.Equal(0, clsDB.GetActionDate(cn, String.Empty).Rows.Count)
            clsDB.InsActionDate(cn, String.Empty, "2026/12/01 10:20:30")
            clsDB.UpdActionDate(cn, String.Empty, "2026/12/02 11:00:00")
            ' An update under divide number 2 finds no row there and adds none, as the zero count
            ' below shows.
            clsDB.UpdActionDate(cn, "2", "2026/12/03 11:00:00")

            Dim dt As DataTable = clsDB.GetActionDate(cn, String.Empty)
            Assert.Equal(1, dt.Rows.Count)
            ' Upddt comes back as a DateTime rather than the text that was written, so it is
            ' compared by value.
            Assert.Equal(New DateTime(2026, 12, 2, 11, 0, 0), dt.Rows(0)("Upddt"))
            Assert.Equal(0, clsDB.GetActionDate(cn, "2").Rows.Count)
        Finally
            clsDB.DisposeConnect(cn)
        End Try
    End Sub

    <Fact>
    Public Sub ScheduleOfTheMonthHasCustomerRowsAndGroupedRuleRows()
        ' Schedule rows come from the host database named in clsCommon, which the constructor set
        ' through TestDb.Start.
        Dim cn = clsDB.CreateConnect(clsCommon.DreamDB, clsCommon.DreamDBPassword)
        Try
            Dim dt As DS02.ScheduleDataTable = clsDB.GetSchedule(cn, "2026/12/01", "2026/12/31")
            Dim rows = Enumerable.Range(0, dt.Rows.Count).Select(Function(i) dt(i)).ToList()

            ' Rows with a negative ルールNo are per-customer rows that carry a name. The rule row
            ' with ルールNo 1 carries a count in 件数 and an empty 氏名.
            Assert.Equal({"伊藤 次郎", "山田 太郎", "田中 花子"}, rows.Where(Function(r) r.ルールNo < 0).Select(Function(r) r.氏名).OrderBy(Function(s) s).ToArray())
            ' A customer row without an action is still listed, with an empty アクション名.
            Assert.Equal(String.Empty, rows.Single(Function(r) r.氏名 = "伊藤 次郎").アクション名)
            Dim rule As DS02.ScheduleRow = rows.Single(Function(r) r.ルールNo = 1)
            Assert.Equal(3, rule.件数)
            Assert.Equal(String.Empty, rule.氏名)
            ' Five rows in all, and every 予定日 falls inside the requested month.
            Assert.Equal(5, rows.Count)
            Assert.All(rows, Sub(r) Assert.StartsWith("2026/12/", r.予定日))
        Finally
            clsDB.DisposeConnect(cn)
        End Try
    End Sub

    <Fact>
    Public Sub DeletionHistoryKeepsToItsAccountDivideNumberAndDates()
        ' Builds the history database in the plugin data folder. It has rows on both ends of the
        ' range, one past the end, one under divide number 2 and one for another account, so only
        ' the first two may match.
        Dim strFile As String = TestDb.Make(TestDb.DataFolder, "GdataHistory", _
            "INSERT INTO ScheduleHistory VALUES ('a@example.com', 'c1', '2026/12/01', '');", _
            "INSERT INTO ScheduleHistory VALUES ('a@example.com', 'c1', '2026/12/31', '');", _
            "INSERT INTO ScheduleHistory VALUES ('a@example.com', 'c1', '2027/01/01', '');", _
            "INSERT INTO ScheduleHistory VALUES ('a@example.com', 'c1', '2026/12/15', '2');", _
            "INSERT INTO ScheduleHistory VALUES ('b@example.com', 'c2', '2026/12/15', '');")
        ' OpenDB gets the full path that Make returned.
        Dim cn = clsDB.OpenDB(strFile, "DB_PASSWORD_PLACEHOLDER")
        Try
            Dim dt As DS01.ScheduleHistoryDataTable = clsHistoryDb.GetDelSchedule(cn, "2026/12/01", "2026/12/31", "a@example.com", String.Empty)
            ' Both ends of the date range are included. Sorting by ScheduleDate keeps the check
            ' independent of the order rows are read in.
            Assert.Equal({"2026/12/01", "2026/12/31"}, dt.Select("", "ScheduleDate").Select(Function(r) CType(r, DS01.ScheduleHistoryRow).ScheduleDate).ToArray())
            Assert.Equal("c1", dt(0).CalenderID)
        Finally
            clsDB.DisposeConnect(cn)
        End Try
        ' For a file that does not exist, OpenDB returns Nothing instead of throwing.
        Assert.Null(clsDB.OpenDB(Path.Combine(TestDb.DbFolder, "missing.mdb"), String.Empty))
    End Sub

End Class
