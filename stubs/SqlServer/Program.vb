' Stand-in for Microsoft SQL Server holding the CAS1 and CAS2 crash databases, as the reader's
' CAS1Controller and CAS2Controller reach them through System.Data.SqlClient (TDS 7.4 on TCP, no
' encryption). Each database named by a connection string's Initial Catalog is a DataSet seeded
' from <name>.xml beside this program. A stored procedure named like a seeded table returns that
' table; any other procedure call adds a row to a table named after the procedure (its parameters
' as columns) and returns the row's number as its return status. A PostCrash call also adds the
' crash to the database's Crashes table, when it has one: CrashID and DOTCaseNumber are the returned
' number, CrashTownID, LawEnforcementAgencyID and CaseIdentifier come from the call's parameters.
' SELECT statements are answered from the tables. After each change the database is written to <data folder>/<name>.xml.
'
' Usage: mono SqlServer.exe [port, default 1433] [data folder, default ./SqlServerData]

Public Module Program
  Public Sub Main(ByVal args() As String)
    Dim port As Integer = 1433
    If args.Length > 0 Then port = CInt(args(0))
    Dim dataFolder As String = Path.Combine(Directory.GetCurrentDirectory(), "SqlServerData")
    If args.Length > 1 Then dataFolder = Path.GetFullPath(args(1))
    Directory.CreateDirectory(dataFolder)

    Dim store As New Store(AppDomain.CurrentDomain.BaseDirectory, dataFolder)
    Dim listener As New TcpListener(IPAddress.Loopback, port)
    listener.Start()
    Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port & ", store in " & dataFolder)
    Do
      Dim client As TcpClient = listener.AcceptTcpClient()
      Dim connection As New TdsConnection(client, store)
      Dim worker As New Thread(AddressOf connection.Run)
      worker.IsBackground = True
      worker.Start()
    Loop
  End Sub
End Module

''' <summary>
''' The databases: one DataSet per Initial Catalog, seeded from the seed folder and written to the
''' data folder after every change. All access is under one lock.
''' </summary>
Public Class Store
  Public Const RowNumberColumn As String = "RowNumber"
  Private ReadOnly _seedFolder As String
  Private ReadOnly _dataFolder As String
  Private ReadOnly _databases As New Dictionary(Of String, DataSet)(StringComparer.OrdinalIgnoreCase)
  Private ReadOnly _seededTables As New Dictionary(Of String, HashSet(Of String))(StringComparer.OrdinalIgnoreCase)
  Public ReadOnly SyncRoot As New Object

  Public Sub New(ByVal seedFolder As String, ByVal dataFolder As String)
    _seedFolder = seedFolder
    _dataFolder = dataFolder
  End Sub

  ''' <summary>The database of that name, loaded from its seed file on first use.</summary>
  Public Function Database(ByVal name As String) As DataSet
    SyncLock SyncRoot
      Dim ds As DataSet = Nothing
      If Not _databases.TryGetValue(name, ds) Then
        ds = New DataSet(name)
        Dim seedFile As String = Path.Combine(_seedFolder, name & ".xml")
        If File.Exists(seedFile) Then ds.ReadXml(seedFile, XmlReadMode.ReadSchema)
        Dim seeded As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each table As DataTable In ds.Tables
          seeded.Add(table.TableName)
        Next
        _seededTables(name) = seeded
        _databases(name) = ds
        Save(name)
      End If
      Return ds
    End SyncLock
  End Function

  Public Function IsSeededTable(ByVal databaseName As String, ByVal tableName As String) As Boolean
    SyncLock SyncRoot
      Database(databaseName)
      Return _seededTables(databaseName).Contains(tableName)
    End SyncLock
  End Function

  ''' <summary>
  ''' Adds a row for a procedure call to the table named after the procedure, making the table and
  ''' any missing columns from the parameters, and returns the new row's number.
  ''' </summary>
  Public Function Record(ByVal databaseName As String, ByVal procedureName As String, ByVal parameters As List(Of RpcParameter)) As Integer
    SyncLock SyncRoot
      Dim ds As DataSet = Database(databaseName)
      Dim table As DataTable = ds.Tables(procedureName)
      If table Is Nothing Then
        table = ds.Tables.Add(procedureName)
        Dim numberColumn As DataColumn = table.Columns.Add(RowNumberColumn, GetType(Integer))
        numberColumn.AutoIncrement = True
        numberColumn.AutoIncrementSeed = 1
        numberColumn.AutoIncrementStep = 1
      End If
      Dim row As DataRow = table.NewRow()
      For Each parameter As RpcParameter In parameters
        If Not table.Columns.Contains(parameter.Name) Then table.Columns.Add(parameter.Name, parameter.ClrType)
        Dim column As DataColumn = table.Columns(parameter.Name)
        If parameter.Value Is Nothing OrElse IsDBNull(parameter.Value) Then
          row(column) = DBNull.Value
        Else
          row(column) = Convert.ChangeType(parameter.Value, column.DataType)
        End If
      Next
      table.Rows.Add(row)
      Dim number As Integer = CInt(row(RowNumberColumn))
      Dim crashes As DataTable = ds.Tables("Crashes")
      If procedureName.Equals("PostCrash", StringComparison.OrdinalIgnoreCase) AndAlso crashes IsNot Nothing Then
        crashes.Rows.Add(number, number, row("CrashTownID"), row("LawEnforcementAgencyID"), row("CaseIdentifier"))
      End If
      Save(databaseName)
      Return number
    End SyncLock
  End Function

  Private Sub Save(ByVal databaseName As String)
    _databases(databaseName).WriteXml(Path.Combine(_dataFolder, databaseName & ".xml"), XmlWriteMode.WriteSchema)
  End Sub
End Class
