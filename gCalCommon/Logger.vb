''' <summary>
''' 警告ログ出力
''' </summary>
Public Class Logger

    ''' <summary>ログファイル(プログラムのフォルダ)</summary>
    Private Const LOG_FILE As String = "WarnLog.txt"

    ''' <summary>日時、メッセージ、例外を1行でログファイルに追記する</summary>
    Public Shared Sub WarnOut(ByVal strMessage As String, ByVal ex As Exception, ByVal objData As Object, _
                              ByVal strInfo As String, ByVal intCode As Integer)
        ' Any exception from formatting or writing is caught and dropped, so a locked or read-only
        ' log file never stops the caller; that entry is simply lost.
        Try
            ' Line breaks inside the exception text become spaces, so one call writes exactly one
            ' line.
            Dim strLine As String = String.Format("{0:yyyy/MM/dd HH:mm:ss} {1} {2}", Date.Now, strMessage, _
                                                  If(ex Is Nothing, String.Empty, ex.ToString().Replace(vbCrLf, " ").Replace(vbLf, " ")))
            File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, LOG_FILE), strLine & Environment.NewLine)
        Catch
            ' ログ出力の失敗で処理を止めない
        End Try
    End Sub

End Class
