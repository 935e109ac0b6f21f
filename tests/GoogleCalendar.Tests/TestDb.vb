<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The stand-in databases, made fresh from stubs/db/*.sql in the test output folder, and
''' clsCommon or the command line set as the host's start sets them.
''' </summary>
Friend Module TestDb

    Friend ReadOnly DbFolder As String = Path.Combine(Application.StartupPath, "db")
    Friend ReadOnly DataFolder As String = Path.Combine(Application.StartupPath, "plugin", "data")

    ''' <summary>Makes FOLDER/NAME.mdb from NAME.sql, then runs the extra SQL statements on it.</summary>
    Friend Function Make(ByVal strFolder As String, ByVal strName As String, ByVal ParamArray extraSql As String()) As String
        Directory.CreateDirectory(strFolder)
        Dim strFile As String = Path.Combine(strFolder, strName & ".mdb")
        Dim strExtra As String = Path.Combine(strFolder, strName & ".extra.sql")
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
        Make(DbFolder, "GoogleCalenderDB")
        Make(DbFolder, "Dream")
        clsCommon.DreamDB = "Dream.mdb"
        clsCommon.DreamDBPassword = "hostpass"
        clsCommon.DreamDBPath = "db\"
        clsCommon.DivideNo = strDivideNo
        clsCommon.ScheduleYM = "2026/12"
        clsCommon.SystemPassword = String.Empty
    End Sub

    ''' <summary>
    ''' Shows frmMain as the host starts it: the seven arguments go into My.Application's command
    ''' line, which frmMain_Load reads. The stand-in databases must be made first.
    ''' </summary>
    Friend Function ShowMain(ByVal strDivideArg As String) As GoogleCalendar.frmMain
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .SetValue(GoogleCalendar.My.MyProject.Application, New ObjectModel.ReadOnlyCollection(Of String)( _
                      {"Dream.mdb", "hostpass", "db\", strDivideArg, "2026/12", "0", "GoogleCalendar.exe"}))
        Dim frm As New GoogleCalendar.frmMain
        frm.Show()
        Return frm
    End Function

    ''' <summary>Calls a private member of a form, as its own events do.</summary>
    Friend Function CallPrivate(ByVal target As Object, ByVal strName As String, ByVal ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, args)
    End Function

End Module
