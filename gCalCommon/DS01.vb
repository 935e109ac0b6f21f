''' <summary>
''' アカウントマスタと同期履歴の型付きデータセット
''' </summary>
Public Class DS01
    Inherits DataSet

    ''' <summary>
    ''' The two tables are added once here and are later found through Tables by the names their
    ''' constructors give, "AccountMst" and "ScheduleHistory". DataTable.ReadXml and WriteXml use
    ''' those names as the row element names, so renaming a table changes the XML it reads and
    ''' writes.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.DataSetName = "DS01"
        Me.Tables.Add(New AccountMstDataTable())
        Me.Tables.Add(New ScheduleHistoryDataTable())
    End Sub

    ''' <summary>
    ''' Account master with eight text columns and the Boolean YukoFg, added in this order, which
    ''' fixes their ordinals. On a new row RemFg starts as "False" and YukoFg as False. Every other
    ''' column starts as DBNull, which the row's getters read as an empty string.
    ''' </summary>
    Public Class AccountMstDataTable
        Inherits TypedTable(Of AccountMstRow)

        Public Sub New()
            ' YukoFg is Boolean because the list's check box cell reads only Boolean values; the
            ' row's YukoFg property still gives and takes the strings "True" and "False".
            MyBase.New("AccountMst", Function(rb) New AccountMstRow(rb), _
                       TextColumn("AccountID"), _
                       TextColumn("AccountPass"), _
                       TextColumn("CalenderID"), _
                       TextColumn("RemFg", "False"), _
                       TextColumn("RemMethod"), _
                       TextColumn("RemTime"), _
                       TextColumn("RemUnit"), _
                       TextColumn("DivideNo"), _
                       New DataColumn("YukoFg", GetType(Boolean)) With {.DefaultValue = False})
        End Sub

        ''' <summary>
        ''' NewRow builds the row through TypedTable.NewRowFromBuilder, which runs the lambda given
        ''' to the constructor, so this cast always holds. The new row is detached and carries the
        ''' column defaults; it joins the table only through AddAccountMstRow.
        ''' </summary>
        Public Function NewAccountMstRow() As AccountMstRow
            Return DirectCast(Me.NewRow(), AccountMstRow)
        End Function

        ''' <summary>
        ''' Rows.Add throws an ArgumentException when the row already belongs to this or another
        ''' table, so each row from NewAccountMstRow can be added only once.
        ''' </summary>
        Public Sub AddAccountMstRow(ByVal row As AccountMstRow)
            Me.Rows.Add(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed view of one AccountMst row. Every getter reads through TypedRow.GetText, so a DBNull
    ''' column gives an empty string instead of throwing. Every setter writes its value straight
    ''' into the column of the same name.
    ''' </summary>
    Public Class AccountMstRow
        Inherits TypedRow

        ''' <summary>
        ''' Friend, so rows are made by the table, which supplies the DataRowBuilder that DataRow
        ''' requires.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property AccountID() As String
            Get
                Return GetText("AccountID")
            End Get
            Set(ByVal value As String)
                Me("AccountID") = value
            End Set
        End Property

        Public Property AccountPass() As String
            Get
                Return GetText("AccountPass")
            End Get
            Set(ByVal value As String)
                Me("AccountPass") = value
            End Set
        End Property

        Public Property CalenderID() As String
            Get
                Return GetText("CalenderID")
            End Get
            Set(ByVal value As String)
                Me("CalenderID") = value
            End Set
        End Property

        Public Property RemFg() As String
            Get
                Return GetText("RemFg")
            End Get
            Set(ByVal value As String)
                Me("RemFg") = value
            End Set
        End Property

        Public Property RemMethod() As String
            Get
                Return GetText("RemMethod")
            End Get
            Set(ByVal value As String)
                Me("RemMethod") = value
            End Set
        End Property

        Public Property RemTime() As String
            Get
                Return GetText("RemTime")
            End Get
            Set(ByVal value As String)
                Me("RemTime") = value
            End Set
        End Property

        Public Property RemUnit() As String
            Get
                Return GetText("RemUnit")
            End Get
            Set(ByVal value As String)
                Me("RemUnit") = value
            End Set
        End Property

        Public Property DivideNo() As String
            Get
                Return GetText("DivideNo")
            End Get
            Set(ByVal value As String)
                Me("DivideNo") = value
            End Set
        End Property

        ''' <summary>
        ''' The column converts the assigned string to Boolean without regard to case, so "true" and
        ''' "False" both work. A string that is not a Boolean word, such as "1", fails that
        ''' conversion and throws an ArgumentException.
        ''' </summary>
        Public Property YukoFg() As String
            Get
                Return GetText("YukoFg")
            End Get
            Set(ByVal value As String)
                Me("YukoFg") = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Sync history in which all four columns are text, so ScheduleDate keeps exactly the string it
    ''' was given. No column has a default, so each starts as DBNull and reads back as an empty
    ''' string.
    ''' </summary>
    Public Class ScheduleHistoryDataTable
        Inherits TypedTable(Of ScheduleHistoryRow)

        Public Sub New()
            MyBase.New("ScheduleHistory", Function(rb) New ScheduleHistoryRow(rb), _
                       TextColumn("AccountID"), _
                       TextColumn("CalenderID"), _
                       TextColumn("ScheduleDate"), _
                       TextColumn("DivideNo"))
        End Sub

        ''' <summary>
        ''' As with AccountMst, the cast holds because NewRow goes through the table's factory
        ''' lambda. The new row stays detached until AddScheduleHistoryRow.
        ''' </summary>
        Public Function NewScheduleHistoryRow() As ScheduleHistoryRow
            Return DirectCast(Me.NewRow(), ScheduleHistoryRow)
        End Function

        ''' <summary>
        ''' Throws an ArgumentException if the row is already in a table.
        ''' </summary>
        Public Sub AddScheduleHistoryRow(ByVal row As ScheduleHistoryRow)
            Me.Rows.Add(row)
        End Sub

    End Class

    ''' <summary>
    ''' One property per column, matched by name; each getter gives an empty string for DBNull.
    ''' </summary>
    Public Class ScheduleHistoryRow
        Inherits TypedRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property AccountID() As String
            Get
                Return GetText("AccountID")
            End Get
            Set(ByVal value As String)
                Me("AccountID") = value
            End Set
        End Property

        Public Property CalenderID() As String
            Get
                Return GetText("CalenderID")
            End Get
            Set(ByVal value As String)
                Me("CalenderID") = value
            End Set
        End Property

        Public Property ScheduleDate() As String
            Get
                Return GetText("ScheduleDate")
            End Get
            Set(ByVal value As String)
                Me("ScheduleDate") = value
            End Set
        End Property

        Public Property DivideNo() As String
            Get
                Return GetText("DivideNo")
            End Get
            Set(ByVal value As String)
                Me("DivideNo") = value
            End Set
        End Property

    End Class

End Class
