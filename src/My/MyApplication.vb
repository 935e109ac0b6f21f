' Sets up the application framework for a Windows Forms program and runs checks before the main
' form is created. The Startup handler refuses to run without a command line. It exits when
' another process of the same name is already running from the path given as the seventh argument.
' It then builds a database name from the plugin folder and the third argument, and runs an
' updater beside the assembly when one is present. Cancelling Startup means frmMain, chosen in
' OnCreateMainForm, is never created.
Option Explicit On
Option Strict On

Imports GoogleCalendar.clsDB
Imports System.IO
Imports gCalCommon.DS01
Imports gCalCommon.DS02
Imports System.Data.OleDb
Imports System.Data.SqlClient

Namespace My

    ''' <summary>
    ''' アプリケーションクラス
    ''' </summary>
    ''' <remarks></remarks>
    Partial Friend Class MyApplication

        ''' <summary>更新exeのファイル名</summary>
        Private Const Updexe As String = "Autoup.exe"

        ''' <summary>
        ''' Single-instance handling is off, so StartupNextInstance is not raised; the process scan
        ''' in Startup catches duplicate launches instead. The program ends when frmMain closes.
        ''' </summary>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = My.Forms.frmMain
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, _
                                          ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) _
                                          Handles Me.Startup


            Dim getAssemblyFile As String = System.Reflection.Assembly.GetExecutingAssembly().Location()
            Dim pluginDirectoryName As String = System.IO.Path.GetDirectoryName(getAssemblyFile)
            Dim pluginFolderName As String = System.IO.Path.GetFileName(pluginDirectoryName)
            ' Takes the numeric value of the second character of the assembly's folder name; a
            ' folder named P3 gives 3, and a non-digit character gives 0.
            Dim plugNumber As Integer = CInt(Microsoft.VisualBasic.Val(pluginFolderName.Chars(1)))

            '2012/12　DB名パラメータで渡すように変更
            Dim dbDifName As String
            Dim commandLine As String = Microsoft.VisualBasic.Command

            ' With no arguments, startup is cancelled after the warning, so the main form never
            ' opens.
            If String.IsNullOrEmpty(commandLine) Then
                MsgBox("起動できません！＠dreamから起動してください", MsgBoxStyle.Exclamation, "＠dream")
                e.Cancel = True
                Return
            End If

            Dim nowProc As Process = Process.GetCurrentProcess()
            Dim procDupli As Process

            'プロセス名一覧を取得
            Dim sameNameProcs As Process() = Process.GetProcessesByName(nowProc.ProcessName)

            '2重起動チェック
            For Each procDupli In sameNameProcs
                '同じプロセスIDでなくて、パスが同じならば多重起動していると判断
                If procDupli.Id <> nowProc.Id Then
                    ' Exit ends the process at once with code 0, before any form exists, so a copy
                    ' started from the same path quits without notice.
                    If procDupli.MainModule.FileName.ToLower.Contains(My.Application.CommandLineArgs(6).ToLower) Then
                        Environment.Exit(0)
                        Return
                    End If
                End If
            Next

            ' With plugNumber 3 and a third argument containing b_db, the name becomes
            ' dreamprogre/soft/plugin/B3; any other argument gives the lower-case c3 form.
            If (My.Application.CommandLineArgs(2).ToLower.Contains("b_db")) Then
                dbDifName = "dreamprogre/soft/plugin/B" & plugNumber
            Else
                dbDifName = "dreamprogre/soft/plugin/c" & plugNumber
            End If

            If My.Application.CommandLineArgs.Count > 0 AndAlso File.Exists(pluginDirectoryName & "\" & Updexe) Then
                ' The /ap value joins the plugin exe's file description, Ver. and its major
                ' version; /us carries dbDifName.
                Dim fvi As System.Diagnostics.FileVersionInfo = FileVersionInfo.GetVersionInfo(pluginDirectoryName + "\plugin\gCalsynchro.exe")
                Dim arg As String = String.Format("/cm:-c /ap:{0} /ex:{1} /us:{2} /do:-on " _
                                                  , fvi.FileDescription & "Ver." & fvi.FileMajorPart.ToString, "gCalsynchro", dbDifName)

                Dim p As New Process
                Dim si As New ProcessStartInfo
                Try

                    si.FileName = pluginDirectoryName & "\" & Updexe
                    si.Arguments = arg
                    si.WindowStyle = ProcessWindowStyle.Normal
                    si.ErrorDialog = True
                    p.StartInfo = si
                    p.Start()
                    ' Startup waits here until the updater exits, so the main form opens only
                    ' after any update. On an error, the message is shown and startup continues.
                    p.WaitForExit()

                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show(ex.Message, "更新エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Finally
                    si = Nothing
                    p.Dispose()
                    p = Nothing
                End Try
            End If

        End Sub

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, _
                                                      ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) _
                                                      Handles Me.StartupNextInstance

        End Sub
    End Class

End Namespace
