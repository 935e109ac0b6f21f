<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The stand-in databases, made fresh from stubs/db/*.sql in the test output folder, and
''' clsCommon set as the host's start arguments set it.
''' </summary>
Friend Module TestDb

    Friend ReadOnly DbFolder As String = Path.Combine(Application.StartupPath, "db")

    ''' <summary>Makes db/NAME.mdb from NAME.sql, then runs the extra SQL statements on it.</summary>
    Friend Function Make(ByVal strName As String, ByVal ParamArray extraSql As String()) As String
        Directory.CreateDirectory(DbFolder)
        Dim strFile As String = Path.Combine(DbFolder, strName & ".mdb")
        Dim strExtra As String = Path.Combine(DbFolder, strName & ".extra.sql")
        File.Delete(strFile)
        File.WriteAllText(strExtra, String.Join(vbLf, extraSql))
        Dim psi As New ProcessStartInfo("sqlite3", String.Format("""{0}"" "".read '{1}'"" "".read '{2}'""", _
                                        strFile, Path.Combine(Application.StartupPath, "sql", strName & ".sql"), strExtra))
        psi.UseShellExecute = False
        Using p As Process = Process.Start(psi)
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
        Return strFile
    End Function

    ''' <summary>Fresh databases and the start arguments: Dream.mdb, db\, the divide number, 2026/12.</summary>
    Friend Sub Start(ByVal strDivideNo As String)
        Make("GoogleCalenderDB")
        Make("Dream")
        clsCommon.DreamDB = "Dream.mdb"
        clsCommon.DreamDBPassword = "hostpass"
        clsCommon.DreamDBPath = "db\"
        clsCommon.DivideNo = strDivideNo
        clsCommon.ScheduleYM = "2026/12"
        clsCommon.SystemPassword = String.Empty
    End Sub

End Module
