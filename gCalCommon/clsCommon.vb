''' <summary>
''' 起動引数で渡される共通値
''' </summary>
Public Class clsCommon

    ''' <summary>Dreamデータベース名</summary>
    Public Shared DreamDB As String = String.Empty
    ''' <summary>Dreamデータベースパスワード</summary>
    Public Shared DreamDBPassword As String = String.Empty
    ''' <summary>Dreamデータベースパス(プログラムのフォルダからの相対パス、末尾は\)</summary>
    Public Shared DreamDBPath As String = String.Empty
    ''' <summary>分割番号</summary>
    Public Shared DivideNo As String = String.Empty
    ''' <summary>年月(yyyy/MM)</summary>
    Public Shared ScheduleYM As String = String.Empty
    ''' <summary>システムパスワード</summary>
    Public Shared SystemPassword As String = String.Empty

    ''' <summary>アカウント画面の表示モード</summary>
    Public Enum ShowMode
        ''' <summary>
        ''' Values follow declaration order, so cAdd is 0, cEdt is 1 and cDlt is 2. Any code that
        ''' stores or compares the mode as a number depends on this order.
        ''' </summary>
        cAdd
        cEdt
        cDlt
    End Enum

End Class
