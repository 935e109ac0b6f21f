''' <summary>
''' スケジュールとカレンダー出力形式の型付きデータセット
''' </summary>
Public Class DS02
    Inherits DataSet

    ''' <summary>
    ''' Adds the Schedule and CalendarFormat tables under those names. ReadXml and WriteXml on
    ''' either table use the name as the row element, so it must stay in step with any XML already
    ''' written.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.DataSetName = "DS02"
        Me.Tables.Add(New ScheduleDataTable())
        Me.Tables.Add(New CalendarFormatDataTable())
    End Sub

    ''' <summary>
    ''' Fourteen columns in this order, all text except ルールNo and 件数, which are Integer. No column
    ''' has a default, so every column of a new row starts as DBNull.
    ''' </summary>
    Public Class ScheduleDataTable
        Inherits TypedTable(Of ScheduleRow)

        Public Sub New()
            MyBase.New("Schedule", Function(rb) New ScheduleRow(rb), _
                       TextColumn("顧客番号"), _
                       TextColumn("氏名"), _
                       New DataColumn("ルールNo", GetType(Integer)), _
                       TextColumn("スケジュール名"), _
                       TextColumn("予定日"), _
                       TextColumn("対応日"), _
                       TextColumn("指定時間"), _
                       TextColumn("アクション名"), _
                       TextColumn("メモ"), _
                       TextColumn("要求事項"), _
                       TextColumn("発言内容"), _
                       TextColumn("対応予定"), _
                       TextColumn("スケジュールランク"), _
                       New DataColumn("件数", GetType(Integer)))
        End Sub

        ''' <summary>
        ''' The cast holds because NewRow runs TypedTable.NewRowFromBuilder, which calls the lambda
        ''' above. The row is detached until AddScheduleRow.
        ''' </summary>
        Public Function NewScheduleRow() As ScheduleRow
            Return DirectCast(Me.NewRow(), ScheduleRow)
        End Function

        Public Sub AddScheduleRow(ByVal row As ScheduleRow)
            Me.Rows.Add(row)
        End Sub

    End Class

    ''' <summary>
    ''' Properties cover nine of the fourteen columns; their text getters give an empty string for
    ''' DBNull. 対応日, 要求事項, 発言内容, 対応予定 and スケジュールランク have no property. They are reached through the
    ''' row indexer by column name, which returns DBNull itself when the value is empty.
    ''' </summary>
    Public Class ScheduleRow
        Inherits TypedRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property 顧客番号() As String
            Get
                Return GetText("顧客番号")
            End Get
            Set(ByVal value As String)
                Me("顧客番号") = value
            End Set
        End Property

        Public Property 氏名() As String
            Get
                Return GetText("氏名")
            End Get
            Set(ByVal value As String)
                Me("氏名") = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the text properties, this getter has no DBNull check, and DirectCast of DBNull to
        ''' Integer throws InvalidCastException. Set the value, or test it with IsNull("ルールNo"),
        ''' before reading it.
        ''' </summary>
        Public Property ルールNo() As Integer
            Get
                Return DirectCast(Me("ルールNo"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ルールNo") = value
            End Set
        End Property

        Public Property スケジュール名() As String
            Get
                Return GetText("スケジュール名")
            End Get
            Set(ByVal value As String)
                Me("スケジュール名") = value
            End Set
        End Property

        Public Property 予定日() As String
            Get
                Return GetText("予定日")
            End Get
            Set(ByVal value As String)
                Me("予定日") = value
            End Set
        End Property

        Public Property 指定時間() As String
            Get
                Return GetText("指定時間")
            End Get
            Set(ByVal value As String)
                Me("指定時間") = value
            End Set
        End Property

        Public Property アクション名() As String
            Get
                Return GetText("アクション名")
            End Get
            Set(ByVal value As String)
                Me("アクション名") = value
            End Set
        End Property

        Public Property メモ() As String
            Get
                Return GetText("メモ")
            End Get
            Set(ByVal value As String)
                Me("メモ") = value
            End Set
        End Property

        ''' <summary>
        ''' The same rule as ルールNo applies: a new row holds DBNull here, and reading it before a
        ''' value is set throws InvalidCastException.
        ''' </summary>
        Public Property 件数() As Integer
            Get
                Return DirectCast(Me("件数"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("件数") = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Seven columns: six also found in Schedule, plus 説明. ルールNo is Integer and the rest are text,
    ''' none with a default.
    ''' </summary>
    Public Class CalendarFormatDataTable
        Inherits TypedTable(Of CalendarFormatRow)

        Public Sub New()
            MyBase.New("CalendarFormat", Function(rb) New CalendarFormatRow(rb), _
                       TextColumn("顧客番号"), _
                       TextColumn("氏名"), _
                       New DataColumn("ルールNo", GetType(Integer)), _
                       TextColumn("予定日"), _
                       TextColumn("指定時間"), _
                       TextColumn("スケジュール名"), _
                       TextColumn("説明"))
        End Sub

        ''' <summary>
        ''' The factory lambda makes the cast hold, as in the other tables, and the row is detached
        ''' until AddCalendarFormatRow.
        ''' </summary>
        Public Function NewCalendarFormatRow() As CalendarFormatRow
            Return DirectCast(Me.NewRow(), CalendarFormatRow)
        End Function

        Public Sub AddCalendarFormatRow(ByVal row As CalendarFormatRow)
            Me.Rows.Add(row)
        End Sub

    End Class

    ''' <summary>
    ''' One property for each of the seven columns. The text getters give an empty string for
    ''' DBNull, while ルールNo throws on DBNull as it does in ScheduleRow.
    ''' </summary>
    Public Class CalendarFormatRow
        Inherits TypedRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property 顧客番号() As String
            Get
                Return GetText("顧客番号")
            End Get
            Set(ByVal value As String)
                Me("顧客番号") = value
            End Set
        End Property

        Public Property 氏名() As String
            Get
                Return GetText("氏名")
            End Get
            Set(ByVal value As String)
                Me("氏名") = value
            End Set
        End Property

        Public Property ルールNo() As Integer
            Get
                Return DirectCast(Me("ルールNo"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ルールNo") = value
            End Set
        End Property

        Public Property 予定日() As String
            Get
                Return GetText("予定日")
            End Get
            Set(ByVal value As String)
                Me("予定日") = value
            End Set
        End Property

        Public Property 指定時間() As String
            Get
                Return GetText("指定時間")
            End Get
            Set(ByVal value As String)
                Me("指定時間") = value
            End Set
        End Property

        Public Property スケジュール名() As String
            Get
                Return GetText("スケジュール名")
            End Get
            Set(ByVal value As String)
                Me("スケジュール名") = value
            End Set
        End Property

        Public Property 説明() As String
            Get
                Return GetText("説明")
            End Get
            Set(ByVal value As String)
                Me("説明") = value
            End Set
        End Property

    End Class

End Class
