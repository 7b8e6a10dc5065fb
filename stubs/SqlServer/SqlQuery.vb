' SELECT statements of the SQL Server stand-in (see Program.vb), answered from the store's tables:
'   SELECT [TOP n] column, ... | * FROM table [WHERE column = value [AND ...]] [ORDER BY column [ASC|DESC]]
' where a value is a @parameter, a number or a 'string'. Names may be in [brackets].

Public Module SqlQuery
  Private ReadOnly TokenPattern As New Regex("\[[^\]]*\]|@\w+|'(?:[^']|'')*'|-?\d+(?:\.\d+)?|\w+|[*,=]")

  Public Function Execute(ByVal store As Store, ByVal databaseName As String, ByVal sql As String, ByVal parameters As List(Of RpcParameter)) As ResultSet
    Dim tokens As New List(Of String)
    For Each match As Match In TokenPattern.Matches(sql)
      tokens.Add(match.Value)
    Next
    Dim position As Integer = 0
    Dim nextToken = Function() As String
                      If position >= tokens.Count Then Return ""
                      position += 1
                      Return tokens(position - 1)
                    End Function
    Dim peek = Function(word As String) As Boolean
                 Return position < tokens.Count AndAlso tokens(position).Equals(word, StringComparison.OrdinalIgnoreCase)
               End Function

    If Not nextToken().Equals("SELECT", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException("Only SELECT statements are supported")
    Dim top As Integer = -1
    If peek("TOP") Then
      nextToken()
      top = CInt(nextToken())
    End If
    Dim columnNames As New List(Of String)
    Do
      columnNames.Add(Unquote(nextToken()))
      If Not peek(",") Then Exit Do
      nextToken()
    Loop
    If Not nextToken().Equals("FROM", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException("FROM expected")
    Dim tableName As String = Unquote(nextToken())

    Dim conditions As New List(Of KeyValuePair(Of String, Object))
    If peek("WHERE") Then
      Do
        nextToken()
        Dim columnName As String = Unquote(nextToken())
        If nextToken() <> "=" Then Throw New NotSupportedException("Only = conditions are supported")
        conditions.Add(New KeyValuePair(Of String, Object)(columnName, Value(nextToken(), parameters)))
      Loop While peek("AND")
    End If

    Dim orderBy As String = Nothing
    Dim descending As Boolean = False
    If peek("ORDER") Then
      nextToken()
      nextToken()
      orderBy = Unquote(nextToken())
      If peek("DESC") Then descending = True
      If peek("ASC") OrElse peek("DESC") Then nextToken()
    End If
    If position < tokens.Count Then Throw New NotSupportedException("Unexpected '" & tokens(position) & "'")

    SyncLock store.SyncRoot
      Dim table As DataTable = store.Database(databaseName).Tables(tableName)
      If table Is Nothing Then Throw New InvalidOperationException("Invalid object name '" & tableName & "'.")
      Dim rows As New List(Of DataRow)
      For Each row As DataRow In table.Rows
        Dim matches As Boolean = True
        For Each condition As KeyValuePair(Of String, Object) In conditions
          If Not SameValue(row(condition.Key), condition.Value) Then matches = False
        Next
        If matches Then rows.Add(row)
      Next
      If orderBy IsNot Nothing Then
        Dim sorted = rows.OrderBy(Function(row) If(IsDBNull(row(orderBy)), Nothing, row(orderBy))).ToList()
        If descending Then sorted.Reverse()
        rows = sorted
      End If
      If top >= 0 AndAlso rows.Count > top Then rows = rows.GetRange(0, top)
      ' A lone * selects every column; * mixed with named columns reaches TableResult as a column
      ' named * and fails, where SQL Server would accept it.
      If columnNames.Count = 1 AndAlso columnNames(0) = "*" Then columnNames = Nothing
      Return TableResult(table, rows, columnNames)
    End SyncLock
  End Function

  ''' <summary>The named columns (all when Nothing) of the given rows (all when Nothing).</summary>
  Public Function TableResult(ByVal table As DataTable, ByVal rows As List(Of DataRow), ByVal columnNames As List(Of String)) As ResultSet
    Dim result As New ResultSet
    If columnNames Is Nothing Then
      For Each column As DataColumn In table.Columns
        result.Columns.Add(column)
      Next
    Else
      For Each columnName As String In columnNames
        If Not table.Columns.Contains(columnName) Then Throw New InvalidOperationException("Invalid column name '" & columnName & "'.")
        result.Columns.Add(table.Columns(columnName))
      Next
    End If
    If rows Is Nothing Then rows = table.Rows.Cast(Of DataRow)().ToList()
    For Each row As DataRow In rows
      result.Rows.Add(result.Columns.Select(Function(column) row(column)).ToArray())
    Next
    Return result
  End Function

  Private Function Unquote(ByVal token As String) As String
    Return token.Trim("["c, "]"c)
  End Function

  Private Function Value(ByVal token As String, ByVal parameters As List(Of RpcParameter)) As Object
    If token.StartsWith("@") Then
      Dim parameter As RpcParameter = parameters.Find(Function(p) p.Name.Equals(token.Substring(1), StringComparison.OrdinalIgnoreCase))
      If parameter Is Nothing Then Throw New InvalidOperationException("Must declare the scalar variable """ & token & """.")
      Return parameter.Value
    End If
    ' An N prefix on a string literal becomes its own token and fails to parse as a number here,
    ' though SQL Server accepts N'text'.
    If token.StartsWith("'") Then Return token.Substring(1, token.Length - 2).Replace("''", "'")
    Return Decimal.Parse(token, Globalization.CultureInfo.InvariantCulture)
  End Function

  ''' <summary>Equality as the default case-insensitive collation sees it; NULL equals nothing.</summary>
  Private Function SameValue(ByVal stored As Object, ByVal wanted As Object) As Boolean
    If IsDBNull(stored) OrElse wanted Is Nothing OrElse IsDBNull(wanted) Then Return False
    If TypeOf stored Is String OrElse TypeOf wanted Is String Then
      Return String.Equals(Convert.ToString(stored, Globalization.CultureInfo.InvariantCulture).TrimEnd(), Convert.ToString(wanted, Globalization.CultureInfo.InvariantCulture).TrimEnd(), StringComparison.OrdinalIgnoreCase)
    End If
    Return Convert.ToDecimal(stored) = Convert.ToDecimal(wanted)
  End Function
End Module
