''' <summary>
''' 型付きテーブルの共通部分: 列の定義、型付き行の生成、インデックスでの行取得
''' </summary>
Public MustInherit Class TypedTable(Of TRow As DataRow)
    Inherits DataTable

    ''' <summary>
    ''' Factory given by each derived table. NewRowFromBuilder calls it, so NewRow, and the Load and
    ''' ReadXml that use it, create rows of type TRow.
    ''' </summary>
    Private ReadOnly mCreateRow As Func(Of DataRowBuilder, TRow)

    Protected Sub New(ByVal strTableName As String, ByVal createRow As Func(Of DataRowBuilder, TRow), ByVal ParamArray columns As DataColumn())
        MyBase.New(strTableName)
        mCreateRow = createRow
        ' Columns are added in the order passed, which sets their ordinals.
        Me.Columns.AddRange(columns)
    End Sub

    ''' <summary>文字列列(既定値を指定できる)</summary>
    Protected Shared Function TextColumn(ByVal strName As String, Optional ByVal strDefault As String = Nothing) As DataColumn
        Dim col As New DataColumn(strName, GetType(String))
        ' With no default, the column starts as DBNull on a new row. For example,
        ' TextColumn("RemFg", "False") gives every new row "False".
        If strDefault IsNot Nothing Then col.DefaultValue = strDefault
        Return col
    End Function

    Default Public ReadOnly Property Item(ByVal index As Integer) As TRow
        Get
            ' An index out of range throws IndexOutOfRangeException from Rows.
            Return DirectCast(Me.Rows(index), TRow)
        End Get
    End Property

    Protected Overrides Function GetRowType() As Type
        Return GetType(TRow)
    End Function

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return mCreateRow(builder)
    End Function

    ''' <summary>
    ''' Clone and Copy call this. Activator needs a public parameterless constructor on the runtime
    ''' type, which each table in DS01 and DS02 has.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
        Return DirectCast(Activator.CreateInstance(Me.GetType()), DataTable)
    End Function

End Class

''' <summary>
''' 型付き行の共通部分: DBNullの文字列列は空文字として読む
''' </summary>
Public MustInherit Class TypedRow
    Inherits DataRow

    Protected Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Protected Function GetText(ByVal strColumn As String) As String
        ' IsNull checks the column by name. A non-null value becomes text through ToString, so a
        ' Boolean column gives "True" or "False".
        Return If(IsNull(strColumn), String.Empty, Me(strColumn).ToString())
    End Function

End Class
