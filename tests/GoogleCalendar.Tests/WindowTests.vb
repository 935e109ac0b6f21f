Imports System.Drawing
Imports GoogleCalendar

''' <summary>The jobs of frmMain and frmAccount, under Xvfb, clear of every MessageBox and ShowDialog.</summary>
Public Class WindowTests

    ''' <summary>
    ''' Each test gets fresh databases. ShowMain then sets the command line that frmMain reads when
    ''' it loads.
    ''' </summary>
    Public Sub New()
        TestDb.Start(String.Empty)
    End Sub

    ''' <summary>
    ''' Reads the AccountID column of the grid in display order, for comparing with the expected
    ''' IDs.
    ''' </summary>
    Private Shared Function AccountIDs(ByVal frm As frmMain) As String()
        Return frm.grdAccount.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("AccountID").Value.ToString()).ToArray()
    End Function

    <Fact>
    Public Sub MainWindowListsTheDivideNumbersAccountsMonthAndLastRun()
        ' Writes one last-run row for each divide number, so the label must pick the row for the
        ' empty divide number.
        TestDb.Make(TestDb.DbFolder, "GoogleCalenderDB", _
                    "INSERT INTO ActionDate VALUES ('2026/12/01 10:20:30', '');", _
                    "INSERT INTO ActionDate VALUES ('2026/11/01 09:00:00', '2');")
        ' The divide argument "0" leaves clsCommon.DivideNo empty, so the accounts and the last
        ' run are read for the empty divide number.
        Using frm As frmMain = TestDb.ShowMain("0")
            Assert.Equal(String.Empty, clsCommon.DivideNo)
            Assert.Equal({"sato@example.com", "suzuki@example.com"}, AccountIDs(frm))
            Assert.Equal("2026/12", frm.BnpiYmText.Text)
            Assert.Equal("2026/12/01 10:20:30", frm.lblUpddt.Text)
            ' Expected look: the first account's second cell is LightSkyBlue, its YukoFg cell
            ' shows as ticked, and the second account's first cell is White.
            Assert.Equal(Color.LightSkyBlue, frm.grdAccount.Rows(0).Cells(1).Style.BackColor)
            Assert.Equal(Of Object)(True, frm.grdAccount.Rows(0).Cells("YukoFg").FormattedValue)
            Assert.Equal(Color.White, frm.grdAccount.Rows(1).Cells(0).Style.BackColor)
            Assert.True(frm.cmdSynchro.Enabled)
        End Using
        ' An unknown divide number gives an empty grid, and with no accounts the sync button is
        ' disabled.
        Using frm As frmMain = TestDb.ShowMain("5")
            Assert.Empty(AccountIDs(frm))
            Assert.False(frm.cmdSynchro.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingSavesTheChecksUnlessAnErrorWasFlagged()
        ' Not wrapped in Using, because Close disposes a form shown modelessly. This first close
        ' saves the tick set on the second account.
        Dim frm As frmMain = TestDb.ShowMain("0")
        frm.grdAccount.Rows(1).Cells("YukoFg").Value = "True"
        frm.Close()
        frm = TestDb.ShowMain("0")
        ' Setting the private error flag makes the second close skip saving, so the first
        ' account's untick never reaches the database.
        GetType(frmMain).GetField("blnErrFg", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, True)
        frm.grdAccount.Rows(0).Cells("YukoFg").Value = "False"
        frm.Close()

        Dim cn = clsDB.CreateConnect("GoogleCalenderDB.mdb", "DB_PASSWORD_PLACEHOLDER")
        Try
            Dim dt As DS01.AccountMstDataTable = clsDB.GetAccount(cn, String.Empty)
            ' Both rows read True: the first save stuck and the second was skipped.
            Assert.Equal({"True", "True"}, {dt(0).YukoFg, dt(1).YukoFg})
        Finally
            clsDB.DisposeConnect(cn)
        End Try
    End Sub

    <Fact>
    Public Sub MonthButtonsMoveOneMonthAndOneYear()
        Using frm As frmMain = TestDb.ShowMain("0")
            ' Next and previous move one month, crossing from December into January of the next
            ' year and back. Last and first move a whole year forward and back.
            frm.BnpiYmText.Text = "2011/12"
            frm.BindingNavigatorMoveNextItem.PerformClick()
            Assert.Equal("2012/01", frm.BnpiYmText.Text)
            frm.BindingNavigatorMovePreviousItem.PerformClick()
            Assert.Equal("2011/12", frm.BnpiYmText.Text)
            frm.BindingNavigatorMoveLastItem.PerformClick()
            Assert.Equal("2012/12", frm.BnpiYmText.Text)
            frm.BindingNavigatorMoveFirstItem.PerformClick()
            Assert.Equal("2011/12", frm.BnpiYmText.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AccountInputIsCheckedAndStrippedOfListedCharacters()
        Using frm As New frmAccount
            ' Each case has a different field wrong: account, password, password length (five
            ' characters), then calendar ID. TextInputCheck returns False and leaves the matching
            ' message in mErrMsg.
            For Each inputCase In {({"", "abcdef", "cal", "アカウントが未入力です。"}), _
                                   ({"a@b", "", "cal", "パスワードが未入力です。"}), _
                                   ({"a@b", "abcde", "cal", "パスワードは6文字以上で入力して下さい。"}), _
                                   ({"a@b", "abcdef", "", "カレンダーIDが未入力です。"})}
                frm.txtAccount.Text = inputCase(0)
                frm.txtPassword.Text = inputCase(1)
                frm.txtCalenderID.Text = inputCase(2)
                Assert.False(CBool(TestDb.CallPrivate(frm, "TextInputCheck")))
                Assert.Equal(inputCase(3), GetType(frmAccount).GetField("mErrMsg", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm))
            Next
            ' With the calendar ID filled in, all checks pass, because the account and the
            ' six-character password left by the last case are valid.
            frm.txtCalenderID.Text = "cal"
            Assert.True(CBool(TestDb.CallPrivate(frm, "TextInputCheck")))

            ' Setting Text runs the form's own text handling. As the expected value shows, it
            ' drops brackets, angle brackets, semicolons, spaces and line breaks.
            frm.txtAccount.Text = "ya(ma)da ta<ro>u@exa;mple.com" & vbCrLf & "x"
            Assert.Equal("yamadatarou@example.comx", frm.txtAccount.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SyncExportsTheMonthSortedAndEncrypted()
        ' Adds one history row for the first account inside the month, so GetDelSchedule below
        ' finds one deletion.
        TestDb.Make(TestDb.DataFolder, "GdataHistory", "INSERT INTO ScheduleHistory VALUES ('sato@example.com', 'sato@example.com', '2026/12/03', '');")
        Using frm As frmMain = TestDb.ShowMain("0")
            ' Calls the private GetSchedule by reflection with the month's first and last day.
            Dim dtCal As DS02.CalendarFormatDataTable = CType(TestDb.CallPrivate(frm, "GetSchedule", "2026/12/01", "2026/12/31"), DS02.CalendarFormatDataTable)
            Dim rows = dtCal.Rows.Cast(Of DS02.CalendarFormatRow).ToList()
            ' Rows come out in 予定日 order. On the shared day the rule row (ルールNo 2) comes before
            ' the customer rows (-1), and 指定時間 runs empty, then the earlier time, then the later.
            Assert.Equal({"2026/12/03 -1", "2026/12/10 2", "2026/12/10 -1", "2026/12/10 -1", "2026/12/25 1"}, rows.Select(Function(r) r.予定日 & " " & r.ルールNo).ToArray())
            Assert.Equal({"", "09:00", "14:00"}, rows.Skip(1).Take(3).Select(Function(r) r.指定時間).ToArray())
            ' 氏名 is held encrypted in the exported table, and decrypting it gives the plain name.
            Assert.Equal("山田 太郎", clsEncryption.TripleDecryptString(rows(0).氏名))
            ' A customer row's 説明 joins labelled lines with vbCr and embeds the already encrypted
            ' name. A rule row gives the customer count and the action name instead.
            Assert.Equal("【顧客番号】　1001" & vbCr & "【氏名】　" & rows(0).氏名 & " 様" & vbCr & "【アクション名】　電話" & vbCr & "【メモ】　午前中希望", rows(0).説明)
            Assert.Equal("【顧客件数】　3人" & vbCr & "【アクション名】　DM送付", rows(4).説明)

            ' Runs the same steps as a sync: account info, then the month's deletions, then
            ' OutPutxml, which writes Account.xml, DelData.xml and Calendar.xml into the plugin
            ' data folder.
            Dim dtAccount As DS01.AccountMstDataTable = CType(TestDb.CallPrivate(frm, "GetAccountInfo"), DS01.AccountMstDataTable)
            Dim dtDel As DS01.ScheduleHistoryDataTable = CType(TestDb.CallPrivate(frm, "GetDelSchedule", "2026/12/01", "2026/12/31", dtAccount), DS01.ScheduleHistoryDataTable)
            TestDb.CallPrivate(frm, "OutPutxml", dtAccount, dtCal, dtDel)
        End Using

        Dim dtAccountXml As New DS01.AccountMstDataTable
        dtAccountXml.ReadXml(Path.Combine(TestDb.DataFolder, "Account.xml"))
        Dim dtDelXml As New DS01.ScheduleHistoryDataTable
        dtDelXml.ReadXml(Path.Combine(TestDb.DataFolder, "DelData.xml"))
        Dim dtCalXml As New DS02.CalendarFormatDataTable
        dtCalXml.ReadXml(Path.Combine(TestDb.DataFolder, "Calendar.xml"))
        ' In the XML the account ID, calendar ID and password are encrypted, while the deletion's
        ' ScheduleDate stays plain. All five calendar rows are written.
        Assert.Equal({"sato@example.com", "sato@example.com", "sample01"}, {clsEncryption.TripleDecryptString(dtAccountXml(0).AccountID), _
                     clsEncryption.TripleDecryptString(dtAccountXml(0).CalenderID), clsEncryption.TripleDecryptString(dtAccountXml(0).AccountPass)})
        Assert.Equal({"sato@example.com", "sato@example.com", "2026/12/03"}, {clsEncryption.TripleDecryptString(dtDelXml(0).AccountID), _
                     clsEncryption.TripleDecryptString(dtDelXml(0).CalenderID), dtDelXml(0).ScheduleDate})
        Assert.Equal(5, dtCalXml.Rows.Count)
    End Sub

    <Fact>
    Public Sub SyncResultMarksFailedAccountsAndKeepsOneLastRunTime()
        Using frm As frmMain = TestDb.ShowMain("0")
            ' Writes a failed-accounts file with an encrypted account ID, then reads it back. The
            ' ID is decrypted before SetErrColor gets it, and SetErrColor matches plain IDs
            ' against the grid.
            Dim dtErr As New DS01.AccountMstDataTable
            Dim row As DS01.AccountMstRow = dtErr.NewAccountMstRow
            row.AccountID = clsEncryption.TripleEncryptString("suzuki@example.com")
            dtErr.AddAccountMstRow(row)
            dtErr.WriteXml(Path.Combine(TestDb.DataFolder, "ErrAcount.xml"))

            Dim dt As New DS01.AccountMstDataTable
            dt.ReadXml(Path.Combine(TestDb.DataFolder, "ErrAcount.xml"))
            dt(0).AccountID = clsEncryption.TripleDecryptString(dt(0).AccountID)
            TestDb.CallPrivate(frm, "SetErrColor", dt)
            ' Only the failed account's cell turns Red, and the other keeps LightSkyBlue.
            Assert.Equal(Color.Red, frm.grdAccount.Rows(1).Cells(1).Style.BackColor)
            Assert.Equal(Color.LightSkyBlue, frm.grdAccount.Rows(0).Cells(1).Style.BackColor)

            ' Two runs in a row: the second overwrites the first, so the table keeps one row
            ' holding the later time.
            TestDb.CallPrivate(frm, "UpdateActionDate", New DateTime(2026, 12, 5, 8, 0, 0))
            TestDb.CallPrivate(frm, "UpdateActionDate", New DateTime(2026, 12, 6, 9, 30, 0))
        End Using
        Dim cn = clsDB.CreateConnect("GoogleCalenderDB.mdb", "DB_PASSWORD_PLACEHOLDER")
        Try
            Dim dtAction As DataTable = clsDB.GetActionDate(cn, String.Empty)
            Assert.Equal(1, dtAction.Rows.Count)
            Assert.Equal(New DateTime(2026, 12, 6, 9, 30, 0), dtAction.Rows(0)("Upddt"))
        Finally
            clsDB.DisposeConnect(cn)
        End Try
    End Sub

End Class
