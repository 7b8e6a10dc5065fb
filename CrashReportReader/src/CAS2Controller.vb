' Writes validated crash report data into the CAS2 SQL Server database and reads a few lookup
' values back. Each method opens its own connection from
' CurrentConfiguration.CAS2ConnectionString, runs one stored procedure or text query, closes the
' connection in Finally, and rethrows any failure wrapped with the method name and the original as
' inner exception. PostCase is the entry point for a parsed crash: it calls PostCrash first to
' obtain the CrashID, then posts the diagram, vehicles, people, motorist, nonmotorist, witness and
' attachment rows keyed by that ID. Deeper helpers add damage areas, property damage, trailers,
' violation statutes and endorsements beneath their parent rows. Document-level methods record
' file outcomes and contents separately from crash data, and no transaction spans any two calls.
Option Explicit On

Imports System.Data.SqlClient
Imports CrashValidator

''' <summary>
''' Sealed holder of Shared members only, so it keeps no per-instance state; the only shared value
''' is the UserName constant. Callers invoke the methods as CAS2Controller.Name. Every
''' database-touching method follows the same shape: build the SqlCommand, assign a fresh
''' SqlConnection inside Try, execute, and close in Finally. Because the connection is opened and
''' closed per call, two consecutive calls never share a connection or a transaction.
''' </summary>
Public NotInheritable Class CAS2Controller
    Const UserName As String = "Crash Reader"

    ''' <summary>
    ''' Private and empty so the class cannot be instantiated from outside; all access goes through
    ''' the Shared members.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Every read of this property runs a query; nothing is cached, so callers that need the value
    ''' repeatedly should hold it in a local. The result is the SchemaNamespace of the XMLSchemas
    ''' row with the latest EffectiveStartDate; when several rows share that date, TOP 1 picks one
    ''' of them with no defined preference.
    ''' </summary>
    Public Shared ReadOnly Property SchemaNamespace As String
        Get
            ' Declared before Try so the Finally block can see them and close whichever of the
            ' reader and connection were actually created.
            Dim sqlConnection As SqlConnection = Nothing
            Dim sqlCommand As New SqlCommand
            Dim sqlDataReader As SqlDataReader = Nothing
            Dim sResult As String = Nothing
            Try

                'Make a connection to the database
                sqlConnection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
                ' The connection is opened explicitly because ExecuteReader requires an open
                ' connection and does not open one itself.
                sqlConnection.Open()

                sqlCommand.CommandType = CommandType.Text
                sqlCommand.CommandTimeout = 60  'sec
                sqlCommand.CommandText = "SELECT TOP 1 [SchemaNamespace] FROM [XMLSchemas] ORDER BY [EffectiveStartDate] DESC"
                sqlCommand.Connection = sqlConnection

                sqlDataReader = sqlCommand.ExecuteReader()

                ' The Boolean result of Read is not checked. When XMLSchemas is empty, Read
                ' returns False and GetString then throws; when the column holds NULL, GetString
                ' throws as well. Either way the failure reaches the Catch and surfaces as the
                ' wrapped exception rather than a Nothing result.
                sqlDataReader.Read()
                sResult = sqlDataReader.GetString(0)

            Catch ex As Exception
                ' The wrapper keeps the original exception as InnerException, so the provider
                ' error and its stack stay available to whoever logs it.
                Throw New Exception("Exception in CAS2Controller.SchemaNamespace: " & ex.Message, ex)
            Finally
                ' The reader is closed before the connection; closing in this order releases the
                ' result set first and leaves the connection free to close normally.
                If sqlDataReader IsNot Nothing Then
                    sqlDataReader.Close()
                End If
                ' ConnectionState.Closed is 0, so this closes the connection in any other state,
                ' including after a failed command left it open.
                If (sqlConnection IsNot Nothing) AndAlso (sqlConnection.State <> 0) Then
                    sqlConnection.Close()
                End If
                sqlCommand = Nothing
                sqlConnection = Nothing
            End Try


            ' Reaching this line means Read and GetString both succeeded, because every failure
            ' path throws; sResult is therefore the stored namespace string.
            Return sResult
        End Get
    End Property
    ''' <summary>
    ''' This method gets a dataset object (two data tables) containing all the agency contact records from the
    ''' lawenforcementagency table.
    ''' </summary>
    ''' <returns>Integer value: 0 on success, not 0 on failure</returns>
    Public Shared Function GetContactInformationForAllAgencies(ByRef ContactInfo As System.Data.DataSet) As Integer
        ' Replaces the caller's DataSet with a new one named "ContactInfo" and fills it with every
        ' result set that GetContactInformationForAgencies returns; Fill names them Table, Table1
        ' and so on in order. Because the parameter is ByRef, any DataSet the caller passed in is
        ' discarded, not appended to. The function result is the procedure's RETURN status.
        Dim sqlConnection As SqlConnection = Nothing
        Dim sqlCommand As New SqlCommand()
        Dim returnParameter As SqlParameter

        ' Starts at -1, but a successful run always overwrites it with the procedure's status and
        ' a failure throws instead of returning, so callers see either the status or an exception.
        Dim ReturnValue As Integer = -1
        Try

            'Initiaize the SqlCommand object. It will get instantaiated in 
            ';subsequent calls to adapter.fill. But you need to initialize it here if you
            ';are going to call .Parameters. If you don't, .Parameters will be null, and you 
            'will get the error "Object reference not set to an instance of an object."

            With sqlCommand
                ' CommandType.StoredProcedure makes SqlClient call the named procedure directly;
                ' the brackets in the name are passed through as a quoted identifier.
                .CommandType = CommandType.StoredProcedure
                .CommandText = "[GetContactInformationForAgencies]"
                .CommandTimeout = 60   'Seconds
            End With

            'Set @RETURN_VALUE since this sproc returns an integer value.
            returnParameter = New SqlParameter("@RETURN_VALUE", Data.SqlDbType.Int)
            ' A ReturnValue parameter receives the procedure's RETURN status. SqlClient fills it
            ' only after all result sets have been consumed, which Fill does before returning, so
            ' reading Value after Fill is the earliest point it is reliable.
            returnParameter.Direction = Data.ParameterDirection.ReturnValue
            sqlCommand.Parameters.Add(returnParameter)

            ' The adapter is created before the connection exists; it only needs SelectCommand
            ' assigned before Fill is called.
            Dim sqlDA As New SqlDataAdapter

            'Set the name of the dataset
            ContactInfo = New DataSet("ContactInfo")

            sqlConnection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            ' Opening here matters for cleanup: a DataAdapter leaves an already-open connection
            ' open after Fill and closes only connections it opened itself, so the Finally block
            ' below is what actually closes this one.
            sqlConnection.Open()

            'Run the query
            sqlCommand.Connection = sqlConnection
            ' Fill executes SelectCommand, so the command must carry the connection and the return
            ' parameter before this assignment is used.
            sqlDA.SelectCommand = sqlCommand

            'Filling the dataset with the two tables in the sproc
            sqlDA.Fill(ContactInfo)

            'Set the return value outside
            ReturnValue = CInt(returnParameter.Value)


        Catch ex As Exception
            ' Wraps any failure from opening, executing or filling, prefixed with the method name;
            ' the caller's DataSet may already be replaced by an empty or partly filled one when
            ' this throws.
            Throw New Exception("Exception in CAS2Controller.GetContactInformationForAllAgencies: " & ex.Message, ex)

        Finally
            ' Runs whether Fill succeeded or not; without it the connection opened above would
            ' stay open, since Fill does not close connections it did not open.
            If (sqlConnection IsNot Nothing) AndAlso (sqlConnection.State <> 0) Then
                sqlConnection.Close()
            End If
            returnParameter = Nothing
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try

        ' Either the procedure's RETURN status or, when the procedure returned NULL, 0, because
        ' CInt of Nothing yields 0 in Visual Basic.
        Return ReturnValue
    End Function

    Public Shared Function GetFolderInformationForAgencies(ByRef FolderInfo As System.Data.DataSet) As Integer
        ' Same flow as GetContactInformationForAllAgencies, but against
        ' GetFolderInformationForAgencies and into a DataSet named "Folders". The caller's DataSet
        ' reference is replaced, every result set is loaded as Table, Table1 and so on, and the
        ' procedure's RETURN status is the function result.
        Dim sqlConnection As SqlConnection = Nothing
        Dim sqlCommand As New SqlCommand()
        Dim returnParameter As SqlParameter

        ' Overwritten on success; failures throw, so -1 is not returned to callers in practice.
        Dim ReturnValue As Integer = -1
        Try

            'Initiaize the SqlCommand object. It will get instantaiated in 
            ';subsequent calls to adapter.fill. But you need to initialize it here if you
            ';are going to call .Parameters. If you don't, .Parameters will be null, and you 
            'will get the error "Object reference not set to an instance of an object."

            With sqlCommand
                .CommandType = CommandType.StoredProcedure
                .CommandText = "[GetFolderInformationForAgencies]"
                .CommandTimeout = 60   'Seconds
            End With

            'Set @RETURN_VALUE since this proc returns an integer value
            returnParameter = New SqlParameter("@RETURN_VALUE", Data.SqlDbType.Int)

            ' ReturnValue direction makes this parameter receive the procedure's RETURN status; it
            ' is read after Fill, once all result sets have been consumed.
            returnParameter.Direction = Data.ParameterDirection.ReturnValue
            sqlCommand.Parameters.Add(returnParameter)

            Dim sqlDA As New SqlDataAdapter

            'Set the name of the dataset
            FolderInfo = New DataSet("Folders")

            sqlConnection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            ' Opened explicitly, so Fill will leave it open and the Finally block must close it.
            sqlConnection.Open()

            'Run the query
            sqlCommand.Connection = sqlConnection
            ' The adapter runs this command, including its return parameter, when Fill is called.
            sqlDA.SelectCommand = sqlCommand

            'Filling the dataset with the two tables in the sproc
            sqlDA.Fill(FolderInfo)

            'Set the return value outside
            ReturnValue = CInt(returnParameter.Value)


        Catch ex As Exception
            ' The original exception stays as InnerException; the FolderInfo argument may already
            ' point to a new, partly filled DataSet.
            Throw New Exception("Exception in CAS2Controller.GetFolderInformationForAgencies: " & ex.Message, ex)

        Finally
            ' Closes the connection in any non-Closed state, whether Fill succeeded or threw.
            If (sqlConnection IsNot Nothing) AndAlso (sqlConnection.State <> 0) Then
                sqlConnection.Close()
            End If
            returnParameter = Nothing
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try

        ' The procedure's RETURN status, or 0 when it returned NULL.
        Return ReturnValue
    End Function

    Public Shared Function PostDocumentResults(DocumentID As Integer, LawEnforcementAgencyID As String, SchemaNamespace As String, UnableToLoadFile As Boolean, IsValidAgainstSchema As Boolean, ProcessingException As Boolean, TestCaseIndicator As Boolean, OtherIndicators As Long, DocumentGenerationDate As String, CountOfCasesInDocumentReported As Integer, CountOfCasesInDocumentActual As Integer, TransmitterID As String, TransmitterEmailAddress1 As String, TransmitterEmailAddress2 As String, TransmitterEmailAddress3 As String, TransmitterEmailAddress4 As String, TransmitterEmailAddress5 As String, TransmitterEmailAddress6 As String, TransmitterEmailAddress7 As String, TransmitterEmailAddress8 As String, TransmitterEmailAddress9 As String, VendorSpecific As String)
        ' Sends one document-level outcome row: document ID, agency, schema namespace, four flags,
        ' other indicators, generation date, reported and actual case counts, transmitter ID, nine
        ' email slots and vendor text. All parameters are built before Try, so only opening and
        ' executing are wrapped. The RETURN status of PostDocumentResults is the function result.
        Dim sqlCommand As New SqlCommand
        Dim sqlParameter As SqlParameter
        'Initialize return value to zero so the output of the write to screen is not "-1" if the db is not updated via the sproc.
        Dim ReturnValue As Integer = 0

        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "[PostDocumentResults]"
            .CommandTimeout = 60   'Seconds
        End With

        sqlParameter = New SqlParameter("@DocumentID", SqlDbType.Int)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = DocumentID
        sqlCommand.Parameters.Add(sqlParameter)

        ' A fixed Size caps what SqlClient sends for input strings: a longer agency ID is
        ' truncated to its first 9 characters rather than rejected.
        sqlParameter = New SqlParameter("@LawEnforcementAgencyID", SqlDbType.VarChar, 9)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = LawEnforcementAgencyID
        sqlCommand.Parameters.Add(sqlParameter)

        ' Capped at 100 characters for the same reason; a longer namespace reaches the procedure
        ' truncated.
        sqlParameter = New SqlParameter("@SchemaNamespace", SqlDbType.VarChar, 100)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = SchemaNamespace
        sqlCommand.Parameters.Add(sqlParameter)

        ' The four Boolean arguments map directly to Bit parameters, sent as 1 for True and 0 for
        ' False.
        sqlParameter = New SqlParameter("@UnableToLoadFile", SqlDbType.Bit)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = UnableToLoadFile
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@IsValidAgainstSchema", SqlDbType.Bit)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = IsValidAgainstSchema
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@ProcessingException", SqlDbType.Bit)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = ProcessingException
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@TestCaseIndicator", SqlDbType.Bit)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = TestCaseIndicator
        sqlCommand.Parameters.Add(sqlParameter)

        ' OtherIndicators is a Long but the parameter is Int, so its value must fit the 32-bit
        ' range; a larger value makes the conversion fail when the command runs, and that surfaces
        ' as the wrapped exception.
        sqlParameter = New SqlParameter("@OtherIndicators", SqlDbType.Int)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = OtherIndicators
        sqlCommand.Parameters.Add(sqlParameter)


        ' The date arrives as a string and is converted to DateTime only when the command
        ' executes; text that does not parse as a date fails the call there. Nothing leaves the
        ' parameter without a value.
        sqlParameter = New SqlParameter("@DocumentGenerationDate", SqlDbType.DateTime)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = DocumentGenerationDate
        sqlCommand.Parameters.Add(sqlParameter)

        ' Reported and actual counts are passed separately, leaving any comparison between them to
        ' the procedure.
        sqlParameter = New SqlParameter("@CountOfCasesInDocumentReported", SqlDbType.Int)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = CountOfCasesInDocumentReported
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@CountOfCasesInDocumentActual", SqlDbType.Int)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = CountOfCasesInDocumentActual
        sqlCommand.Parameters.Add(sqlParameter)

        ' Capped at 6 characters; longer transmitter IDs are truncated by SqlClient.
        sqlParameter = New SqlParameter("@TransmitterID", SqlDbType.VarChar, 6)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = TransmitterID
        sqlCommand.Parameters.Add(sqlParameter)

        ' Each of the nine email slots is capped at 255 characters. A slot passed as Nothing
        ' leaves its parameter Value unset, which SqlClient does not treat as an explicit SQL
        ' NULL.
        sqlParameter = New SqlParameter("@TransmitterEmailAddress1", SqlDbType.VarChar, 255)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = TransmitterEmailAddress1
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@TransmitterEmailAddress2", SqlDbType.VarChar, 255)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = TransmitterEmailAddress2
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@TransmitterEmailAddress3", SqlDbType.VarChar, 255)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = TransmitterEmailAddress3
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@TransmitterEmailAddress4", SqlDbType.VarChar, 255)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = TransmitterEmailAddress4
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@TransmitterEmailAddress5", SqlDbType.VarChar, 255)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = TransmitterEmailAddress5
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@TransmitterEmailAddress6", SqlDbType.VarChar, 255)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = TransmitterEmailAddress6
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@TransmitterEmailAddress7", SqlDbType.VarChar, 255)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = TransmitterEmailAddress7
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@TransmitterEmailAddress8", SqlDbType.VarChar, 255)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = TransmitterEmailAddress8
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@TransmitterEmailAddress9", SqlDbType.VarChar, 255)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = TransmitterEmailAddress9
        sqlCommand.Parameters.Add(sqlParameter)

        ' No Size is given, so SqlClient sizes the parameter from the actual string length of the
        ' value.
        sqlParameter = New SqlParameter("@VendorSpecific", SqlDbType.VarChar)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = VendorSpecific
        sqlCommand.Parameters.Add(sqlParameter)

        ' The variable is reused for the return parameter, and the read after ExecuteNonQuery
        ' relies on it still referring to this object, so no parameter may be created through this
        ' variable after this point.
        sqlParameter = New SqlParameter("@RETURN_VALUE", SqlDbType.Int)
        sqlParameter.Direction = ParameterDirection.ReturnValue
        sqlCommand.Parameters.Add(sqlParameter)

        Try
            ' The connection is created inside Try so a failure to open it is wrapped like any
            ' other; it belongs to the command and is closed through sqlCommand.Connection in
            ' Finally.
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
            ' The RETURN status becomes available once ExecuteNonQuery completes, since no result
            ' sets remain to be read.
            ReturnValue = CInt(sqlParameter.Value)
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostDocumentResults: " & ex.Message, ex)
        Finally
            ' Closes the connection in any non-Closed state so a failed execution does not leave
            ' it open.
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
            sqlParameter = Nothing

            LawEnforcementAgencyID = Nothing
            SchemaNamespace = Nothing
            DocumentGenerationDate = Nothing

        End Try
        ' Starts at 0 per the comment above and is replaced by the procedure's RETURN status on
        ' success; failures throw instead.
        Return ReturnValue
    End Function

    Public Shared Function PostDocumentContents(DocumentFilespec As String, DocumentProcessedDate As Date, DocumenTypeCode As Integer, DocumentContent As String)
        ' Stores a document's raw text with its path, processed date and a type label through
        ' PostDocumentContents. The function has no As clause, so it returns Object holding the
        ' Integer RETURN status. DocumentFilespec must not be Nothing, because Trim is called on
        ' it while building parameters, before the Try block.
        Dim sqlCommand As New SqlCommand
        Dim sqlParameter As SqlParameter
        Dim ReturnValue As Integer = 0

        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "[PostDocumentContents]"
            .CommandTimeout = 60   'Seconds
        End With

        sqlParameter = New SqlParameter("@DocumentFilespec", SqlDbType.VarChar, 255)
        sqlParameter.Direction = ParameterDirection.Input
        ' Trimming removes leading and trailing spaces so the stored path matches regardless of
        ' padding; the value is capped at 255 characters.
        sqlParameter.Value = DocumentFilespec.Trim()
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@DocumentProcessedDate", SqlDbType.DateTime)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = DocumentProcessedDate
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@DocumentTypeCode", SqlDbType.VarChar, 10)
        sqlParameter.Direction = ParameterDirection.Input
        ' Maps the numeric code to a label: 1 gives "XML", 2 gives "PDF", and any other value,
        ' such as 0 or 3, gives "Unknown". IIf evaluates all three branches, which is harmless
        ' here because they are constants.
        sqlParameter.Value = IIf(DocumenTypeCode = 1, "XML", IIf(DocumenTypeCode = 2, "PDF", "Unknown"))
        sqlCommand.Parameters.Add(sqlParameter)

        ' NVarChar keeps Unicode characters of the document text intact; with no Size, SqlClient
        ' sizes it from the string length.
        sqlParameter = New SqlParameter("@DocumentContent", SqlDbType.NVarChar)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = DocumentContent
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@RETURN_VALUE", SqlDbType.Int)
        sqlParameter.Direction = ParameterDirection.ReturnValue
        sqlCommand.Parameters.Add(sqlParameter)

        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
            ' CInt unboxes the RETURN status; a NULL status yields 0.
            ReturnValue = CInt(sqlParameter.Value)
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostDocumentContents: " & ex.Message, ex)
        Finally
            ' Closes the command's connection in any non-Closed state, whether execution succeeded
            ' or threw.
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
            sqlParameter = Nothing
            DocumentFilespec = Nothing
        End Try

        ' Returned as Object because the function has no declared type; callers that need an
        ' Integer must convert it.
        Return ReturnValue
    End Function

    Public Shared Function PostCrashReportResults(DocumentID As Integer, CountOfValidationErrors As Integer, CountOfValidationWarnings As Integer, ProcessingMessageText As String)
        ' Records per-document validation totals and message text through PostCrashReportResults
        ' and returns its RETURN status as Object, since no As clause is declared. DocumentID ties
        ' the row to the same document identifier that PostDocumentResults and
        ' AppendProcessingMessage use.
        Dim sqlCommand As New SqlCommand
        Dim sqlParameter As SqlParameter
        Dim ReturnValue As Integer = 0

        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "[PostCrashReportResults]"
            .CommandTimeout = 60   'Seconds
        End With

        sqlParameter = New SqlParameter("@DocumentID", SqlDbType.Int)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = DocumentID
        sqlCommand.Parameters.Add(sqlParameter)

        ' Error and warning counts are sent as given; nothing here checks them against each other
        ' or against zero.
        sqlParameter = New SqlParameter("@CountOfValidationErrors", SqlDbType.Int)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = CountOfValidationErrors
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@CountOfValidationWarnings", SqlDbType.Int)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = CountOfValidationWarnings
        sqlCommand.Parameters.Add(sqlParameter)

        ' No Size, so the message length determines the parameter size; Nothing leaves the Value
        ' unset.
        sqlParameter = New SqlParameter("@ProcessingMessageText", SqlDbType.VarChar)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = ProcessingMessageText
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@RETURN_VALUE", SqlDbType.Int)
        sqlParameter.Direction = ParameterDirection.ReturnValue
        ' Added last so sqlParameter refers to the return parameter when it is read after
        ' execution.
        sqlCommand.Parameters.Add(sqlParameter)

        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
            ' The RETURN status of PostCrashReportResults, or 0 when it is NULL.
            ReturnValue = CInt(sqlParameter.Value)
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostCrashReportResults: " & ex.Message, ex)
        Finally
            ' Closes the command's connection in any non-Closed state.
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
            sqlParameter = Nothing
            ProcessingMessageText = Nothing
        End Try

        Return ReturnValue
    End Function

    Public Shared Sub AppendProcessingMessage(DocumentID As Integer, CrashReportID As Integer, AppendText As String)
        ' Sends AppendText for a DocumentID and CrashReportID pair to AppendProcessingMessage. No
        ' return parameter is added and nothing is read back, so success is signalled only by the
        ' absence of an exception.
        Dim sqlCommand As New SqlCommand
        Dim sqlParameter As SqlParameter

        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandText = "[AppendProcessingMessage]"
            .CommandTimeout = 60   'Seconds
        End With

        sqlParameter = New SqlParameter("@DocumentID", SqlDbType.Int)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = DocumentID
        sqlCommand.Parameters.Add(sqlParameter)

        sqlParameter = New SqlParameter("@CrashReportID", SqlDbType.Int)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = CrashReportID
        sqlCommand.Parameters.Add(sqlParameter)

        ' No Size is set, so SqlClient sizes the parameter from the text; Nothing leaves the Value
        ' unset.
        sqlParameter = New SqlParameter("@AppendText", SqlDbType.VarChar)
        sqlParameter.Direction = ParameterDirection.Input
        sqlParameter.Value = AppendText
        sqlCommand.Parameters.Add(sqlParameter)

        Try
            ' A new connection per call, opened inside Try so connection failures are wrapped with
            ' this method's name.
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.AppendProcessingMessage: " & ex.Message, ex)
        Finally
            ' Closes the connection even when ExecuteNonQuery throws.
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
            sqlParameter = Nothing
        End Try
    End Sub

    Public Shared Function GetCase(ByVal crash As CrashesCrash, ByVal lawEnforcementAgencyId As String) As Integer
        ' Looks up an existing CrashID by the crash's town ID, the given agency ID and the crash's
        ' case identifier, returning 0 when no row matches. The parameters are built before Try,
        ' so a CrashTownID that CInt cannot convert throws unwrapped.
        Dim iCrashId As Integer = 0
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.Text
            .CommandTimeout = 60   'Seconds
            ' The query is parameterized, so the three values are sent as typed parameters rather
            ' than spliced into the SQL text.
            .CommandText = "SELECT [CrashID] " & _
                           "FROM [Crashes]" & _
                           "WHERE [CrashTownID] = @CrashTownID " & _
                           " AND [LawEnforcementAgencyID] = @LawEnforcementAgencyID " & _
                           " AND [CaseIdentifier] = @CaseIdentifier"
            .Parameters.Add(GetInputParameter("@CrashTownID", SqlDbType.Int, CInt(crash.CaseSummary.CrashSummary.CrashTownID)))
            ' If(x, String.Empty) replaces Nothing with an empty string, so the parameter always
            ' carries a value and the comparison matches only rows whose stored value is empty,
            ' not rows where it is NULL.
            .Parameters.Add(GetInputParameter("@LawEnforcementAgencyID", SqlDbType.VarChar, If(lawEnforcementAgencyId, String.Empty)))
            .Parameters.Add(GetInputParameter("@CaseIdentifier", SqlDbType.VarChar, If(crash.CaseSummary.CrashSummary.CaseIdentifier, String.Empty)))
        End With
        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            ' ExecuteScalar returns the first column of the first row, or Nothing when no row
            ' matches; when several crashes share the three keys, one of them is returned with no
            ' defined order.
            Dim obj = sqlCommand.ExecuteScalar()
            If obj IsNot Nothing Then
                ' Only reached with a row; otherwise iCrashId keeps its initial 0, which callers
                ' can treat as not found because CrashID values returned elsewhere are tested with
                ' > 0.
                iCrashId = CInt(obj)
            End If
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.GetCase: " & ex.Message, ex)
        Finally
            ' Closes the connection in any non-Closed state, whether or not the lookup succeeded.
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try
        Return iCrashId
    End Function

    Public Shared Function MergeDuplicateCrash(newCrashID As Integer) As Integer
        ' Runs MergeDuplicateCrash for the given new crash ID with the fixed UserName and returns
        ' the procedure's RETURN status. The result stays 0 only when the procedure returns NULL,
        ' since any failure throws.
        Dim returnValue = 0

        Dim oldCrashIDParameter As New SqlParameter("@OldCrashID", SqlDbType.Int)
        ' Despite its name, this parameter has ReturnValue direction, so it receives the
        ' procedure's RETURN status; no output parameter named @OldCrashID is read.
        oldCrashIDParameter.Direction = ParameterDirection.ReturnValue

        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60 'seconds
            .CommandText = "[MergeDuplicateCrash]"
            ' The new crash ID and the audit name are plain inputs built through
            ' GetInputParameter.
            .Parameters.Add(GetInputParameter("@NewCrashID", SqlDbType.Int, newCrashID))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))
            .Parameters.Add(oldCrashIDParameter)

        End With
        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
            ' Read after ExecuteNonQuery, once the RETURN status has been populated; CInt of a
            ' NULL status gives 0.
            returnValue = CInt(oldCrashIDParameter.Value)
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.MergeDuplicateCrash: " & ex.Message, ex)
        Finally
            ' Closes the connection in any non-Closed state.
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try
        Return returnValue

    End Function

#Region " Post Case Methods "
    ''' <summary>
    ''' This method posts the crash object into the CAS2 database and associates the generated 
    ''' CrashID with the documentid.
    ''' </summary>
    Public Shared Function PostCase(ByVal iCrashID As Integer, ByVal iCrashReportID As Integer, ByRef iDOTCaseNumber As Integer, ByVal crash As CrashesCrash)
        ' The incoming iCrashID is forwarded as @CrashID and replaced by the ID PostCrash returns.
        ' The DOT case number argument is fixed at 0 here, so only crash.DOTSpecific.DOTCaseNumber
        ' can supply one to the procedure. PostCrash returns Object, hence the CInt. All later
        ' steps depend on this ID being positive.
        iCrashID = CInt(PostCrash(iCrashID, iCrashReportID, 0, crash))

        ' regardless of what values are placed in DOTCaseNumber the caseid becomes dotcasenumber
        If iCrashID > 0 Then
            ' Reads back the DOTCaseNumber now stored for the crash and writes it into the
            ' caller's ByRef variable; when iCrashID is not positive, the caller's variable is
            ' left unchanged.
            iDOTCaseNumber = GetDOTCaseNumber(iCrashID)

            ' Stays without a value unless both DateAndTimeOfCrash and its CrashDate are present;
            ' PostPerson uses it to derive an age when a person has a birth date but no stated
            ' age.
            Dim crashDate As New Nullable(Of Date)
            If crash.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing Then
                If crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then
                    crashDate = crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate
                End If
            End If

            ' The diagram is posted for every positive crash ID, even when the Diagram text is
            ' Nothing, in which case its parameter Value is left unset.
            PostDiagram(iCrashID, crash.CaseSummary.CrashSummary.Diagram)

            ' For each motor vehicle, entries are skipped when the entry, its VehicleInformation
            ' or its unit block is missing, when the unit number is empty, or when it equals 88.
            ' PostVehicle runs before PostMotorVehicle because it returns the vehicle ID the
            ' second call needs. CInt on a non-numeric unit number throws, ending PostCase with
            ' the earlier rows already written.
            If crash.MotorVehicle IsNot Nothing Then
                For Each mv As typeMotorVehicle In crash.MotorVehicle
                    If (mv IsNot Nothing) AndAlso (mv.VehicleInformation IsNot Nothing) AndAlso (mv.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing) Then
                        If Not String.IsNullOrEmpty(mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) Then
                            If CInt(mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) <> 88 Then
                                Dim vehicleId As Integer = PostVehicle(iCrashID, mv.VehicleInformation)
                                PostMotorVehicle(iCrashID, vehicleId, mv)
                            End If
                        End If
                    End If
                Next
            End If

            ' Commercial vehicles use the same typeMotorVehicle shape, the same filters and the
            ' same two calls as motor vehicles; the rows differ only in which list PostCrash
            ' placed the unit number in.
            If crash.CommercialVehicle IsNot Nothing Then
                For Each cmv As typeMotorVehicle In crash.CommercialVehicle
                    If (cmv IsNot Nothing) AndAlso (cmv.VehicleInformation IsNot Nothing) AndAlso (cmv.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing) Then
                        If Not String.IsNullOrEmpty(cmv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) Then
                            If CInt(cmv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) <> 88 Then
                                Dim vehicleId As Integer = PostVehicle(iCrashID, cmv.VehicleInformation)
                                PostMotorVehicle(iCrashID, vehicleId, cmv)
                            End If
                        End If
                    End If
                Next
            End If

            ' Bicycles get only the general vehicle row; there is no motor-vehicle follow-up, so
            ' the returned vehicleId is not used further.
            If crash.Bicycle IsNot Nothing Then
                For Each b As typeVehicle In crash.Bicycle
                    If (b IsNot Nothing) AndAlso (b.VehicleUnitTypeAndNumber IsNot Nothing) Then
                        If Not String.IsNullOrEmpty(b.VehicleUnitTypeAndNumber.UnitNumber) Then
                            If CInt(b.VehicleUnitTypeAndNumber.UnitNumber) <> 88 Then
                                Dim vehicleId As Integer = PostVehicle(iCrashID, b)
                            End If
                        End If
                    End If
                Next
            End If

            ' For drivers, PostPerson runs first and returns the person ID, which PostMotorist
            ' then links to a vehicle. The skip rules mirror the vehicle loops: missing entry or
            ' personal information, empty PersonID, or PersonID 88.
            If crash.Driver IsNot Nothing Then
                For Each d As typeMotorist In crash.Driver
                    If (d IsNot Nothing) AndAlso (d.MotoristPersonalInformation IsNot Nothing) Then
                        If Not String.IsNullOrEmpty(d.MotoristPersonalInformation.PersonID) Then
                            If CInt(d.MotoristPersonalInformation.PersonID) <> 88 Then
                                Dim personId As Integer = PostPerson(iCrashID, d.MotoristPersonalInformation, crashDate)
                                PostMotorist(iCrashID, personId, d)
                            End If
                        End If

                    End If
                Next
            End If

            ' Passengers follow the same person-then-motorist sequence and filters as drivers.
            If crash.Passenger IsNot Nothing Then
                For Each p As typeMotorist In crash.Passenger
                    If (p IsNot Nothing) AndAlso (p.MotoristPersonalInformation IsNot Nothing) Then
                        If Not String.IsNullOrEmpty(p.MotoristPersonalInformation.PersonID) Then
                            If (CInt(p.MotoristPersonalInformation.PersonID) <> 88) Then
                                Dim personId As Integer = PostPerson(iCrashID, p.MotoristPersonalInformation, crashDate)
                                PostMotorist(iCrashID, personId, p)
                            End If
                        End If
                    End If
                Next
            End If

            ' Bus passengers follow the same person-then-motorist sequence and filters as drivers.
            If crash.BusPassenger IsNot Nothing Then
                For Each bp As typeMotorist In crash.BusPassenger
                    If (bp IsNot Nothing) AndAlso (bp.MotoristPersonalInformation IsNot Nothing) Then
                        If Not String.IsNullOrEmpty(bp.MotoristPersonalInformation.PersonID) Then
                            If (CInt(bp.MotoristPersonalInformation.PersonID) <> 88) Then
                                Dim personId As Integer = PostPerson(iCrashID, bp.MotoristPersonalInformation, crashDate)
                                PostMotorist(iCrashID, personId, bp)
                            End If
                        End If
                    End If
                Next
            End If

            ' Nonmotorists get a person row and then a nonmotorist row, with the same PersonID
            ' filters as the other person lists.
            If crash.Nonmotorist IsNot Nothing Then
                For Each nm As typeNonmotorist In crash.Nonmotorist
                    If (nm IsNot Nothing) AndAlso (nm.NonmotoristPersonalInformation IsNot Nothing) Then
                        If Not String.IsNullOrEmpty(nm.NonmotoristPersonalInformation.PersonID) Then
                            If (CInt(nm.NonmotoristPersonalInformation.PersonID) <> 88) Then
                                Dim personId As Integer = PostPerson(iCrashID, nm.NonmotoristPersonalInformation, crashDate)
                                PostNonMotorist(iCrashID, personId, nm)
                            End If
                        End If
                    End If
                Next
            End If

            ' Witnesses get a person row and then a witness row, with the same PersonID filters as
            ' the other person lists.
            If crash.Witness IsNot Nothing Then
                For Each w As typeWitness In crash.Witness
                    If (w IsNot Nothing) AndAlso (w.WitnessPersonalInformation IsNot Nothing) Then
                        If Not String.IsNullOrEmpty(w.WitnessPersonalInformation.PersonID) Then
                            If (CInt(w.WitnessPersonalInformation.PersonID) <> 88) Then
                                Dim personId As Integer = PostPerson(iCrashID, w.WitnessPersonalInformation, crashDate)
                                PostWitness(iCrashID, personId, w)
                            End If
                        End If
                    End If
                Next
            End If

            ' VendorSpecific lines are joined with no separator, so ["AB", "CD"] becomes "ABCD".
            ' Text beginning with "JVBER" is labelled "PDF" and anything else "unknown", in
            ' lowercase unlike the "Unknown" label in PostDocumentContents. When the joined text
            ' is empty, no attachment row is posted.
            Dim attachment = String.Empty
            If crash.VendorSpecific IsNot Nothing Then
                For Each line As String In crash.VendorSpecific
                    attachment += line
                Next

                If Not String.IsNullOrEmpty(attachment) Then
                    Dim fileType As String
                    If attachment.StartsWith("JVBER") Then
                        fileType = "PDF"
                    Else
                        fileType = "unknown"
                    End If
                    PostAttachment(iCrashID, fileType, attachment)
                End If
            End If
        End If

        ' The function has no As clause, so this Integer is returned boxed as Object. A
        ' non-positive value means PostCrash returned no usable ID and none of the child rows
        ' above were posted.
        Return iCrashID
    End Function

#Region " Crash "
    ''' <summary>
    ''' Builds the full PostCrash parameter list from the crash and returns the procedure's RETURN
    ''' status as the crash ID. Absent optional values become DBNull.Value so the procedure receives
    ''' SQL NULL. The ID lists built below use exactly the same filters as the loops in PostCase, so
    ''' the procedure sees the same set of vehicle and person IDs that will be posted afterwards.
    ''' </summary>
    Private Shared Function PostCrash(iCrashID As Integer, iCrashReportID As Integer, iDOTCaseNumber As Integer, crash As CrashesCrash)

        ''
        '' get crash date elements
        ''
        Dim conDtCrash As Object = DBNull.Value
        ' All seven date and time values start as DBNull and stay that way unless the
        ' corresponding parts of DateAndTimeOfCrash are present.
        Dim conDtCrashYear As Object = DBNull.Value
        Dim conDtCrashMonth As Object = DBNull.Value
        Dim conDtCrashDay As Object = DBNull.Value
        Dim conTmCrash As Object = DBNull.Value
        Dim conTmCrashHour As Object = DBNull.Value
        Dim conTmCrashMinute As Object = DBNull.Value
        If crash.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing Then
            If crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then

                ' The date is split into year, month and day, and @CrashDate is rebuilt from them
                ' so any time part carried by CrashDate is dropped.
                conDtCrashYear = crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Year
                conDtCrashMonth = crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
                conDtCrashDay = crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Day
                conDtCrash = New Date(CInt(conDtCrashYear), CInt(conDtCrashMonth), CInt(conDtCrashDay))

            End If
            ' Only hour and minute are kept; a CrashTime of 14:30:45 gives hour 14, minute 30 and
            ' a TimeSpan of 14:30:00, so seconds never reach the database.
            If crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue Then
                conTmCrashHour = crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.Value.Hour
                conTmCrashMinute = crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.Value.Minute
                conTmCrash = New TimeSpan(CInt(conTmCrashHour), CInt(conTmCrashMinute), 0)
            End If
        End If

        ''
        '' get latitude and longitude
        ''
        Dim conLatitude As Object = If(crash.CaseSummary.CrashSummary.CrashLocation.GeospacialReferencingSystem.Latitude.HasValue, crash.CaseSummary.CrashSummary.CrashLocation.GeospacialReferencingSystem.Latitude, DBNull.Value)
        ' Latitude and longitude are passed through as nullable values or DBNull when missing;
        ' CrashLocation and GeospacialReferencingSystem must both be present for these reads.
        Dim conLongitude As Object = If(crash.CaseSummary.CrashSummary.CrashLocation.GeospacialReferencingSystem.Longitude.HasValue, crash.CaseSummary.CrashSummary.CrashLocation.GeospacialReferencingSystem.Longitude, DBNull.Value)

        ' Only the first two weather conditions are sent; a third or later entry in the array is
        ' ignored, and a missing or empty array leaves both as DBNull.
        Dim weatherCondition1 As Object = DBNull.Value
        Dim weatherCondition2 As Object = DBNull.Value
        If crash.CaseSummary.CrashSummary.WeatherCondition IsNot Nothing Then
            If crash.CaseSummary.CrashSummary.WeatherCondition.Length > 0 Then
                weatherCondition1 = crash.CaseSummary.CrashSummary.WeatherCondition(0).Value
            End If

            If crash.CaseSummary.CrashSummary.WeatherCondition.Length > 1 Then
                weatherCondition2 = crash.CaseSummary.CrashSummary.WeatherCondition(1).Value
            End If
        End If

        ' Up to three environment circumstances are sent in array order; entries beyond the third
        ' are ignored.
        Dim contributingCircumstancesEnvironment1 As Object = DBNull.Value
        Dim contributingCircumstancesEnvironment2 As Object = DBNull.Value
        Dim contributingCircumstancesEnvironment3 As Object = DBNull.Value
        If crash.CaseSummary.CrashSummary.ContributingCircumstancesEnvironment IsNot Nothing Then
            If crash.CaseSummary.CrashSummary.ContributingCircumstancesEnvironment.Length > 0 Then
                contributingCircumstancesEnvironment1 = crash.CaseSummary.CrashSummary.ContributingCircumstancesEnvironment(0).Value
            End If

            If crash.CaseSummary.CrashSummary.ContributingCircumstancesEnvironment.Length > 1 Then
                contributingCircumstancesEnvironment2 = crash.CaseSummary.CrashSummary.ContributingCircumstancesEnvironment(1).Value
            End If

            If crash.CaseSummary.CrashSummary.ContributingCircumstancesEnvironment.Length > 2 Then
                contributingCircumstancesEnvironment3 = crash.CaseSummary.CrashSummary.ContributingCircumstancesEnvironment(2).Value
            End If
        End If

        ' Up to three road circumstances are sent in array order; entries beyond the third are
        ' ignored.
        Dim contributingCircumstancesRoad1 As Object = DBNull.Value
        Dim contributingCircumstancesRoad2 As Object = DBNull.Value
        Dim contributingCircumstancesRoad3 As Object = DBNull.Value
        If crash.CaseSummary.CrashSummary.ContributingCircumstancesRoad IsNot Nothing Then
            If crash.CaseSummary.CrashSummary.ContributingCircumstancesRoad.Length > 0 Then
                contributingCircumstancesRoad1 = crash.CaseSummary.CrashSummary.ContributingCircumstancesRoad(0).Value
            End If

            If crash.CaseSummary.CrashSummary.ContributingCircumstancesRoad.Length > 1 Then
                contributingCircumstancesRoad2 = crash.CaseSummary.CrashSummary.ContributingCircumstancesRoad(1).Value
            End If

            If crash.CaseSummary.CrashSummary.ContributingCircumstancesRoad.Length > 2 Then
                contributingCircumstancesRoad3 = crash.CaseSummary.CrashSummary.ContributingCircumstancesRoad(2).Value
            End If
        End If

        ''
        '' turn related case identifiers into one string
        ''
        Dim relatedCaseIdentifers As String = Nothing
        ' Joins related case identifiers with a comma and a space, so ["A12", "B7"] becomes "A12,
        ' B7". When the array is missing or empty the value stays Nothing and its parameter is
        ' left unset rather than sent as an empty string.
        If (crash.CaseSummary.LawEnforcementSummary.RelatedCaseIdentifiers IsNot Nothing) AndAlso (crash.CaseSummary.LawEnforcementSummary.RelatedCaseIdentifiers.Length > 0) Then
            relatedCaseIdentifers = String.Empty
            For Each relatedCaseIdentifer As String In crash.CaseSummary.LawEnforcementSummary.RelatedCaseIdentifiers
                If relatedCaseIdentifers.Length > 0 Then
                    relatedCaseIdentifers += ", "
                End If
                relatedCaseIdentifers += relatedCaseIdentifer
            Next
        End If

        ''
        '' turn narrative into one string
        ''
        Dim narrative As String = Nothing
        ' Narrative lines are joined with Environment.NewLine. The Narrative array is read without
        ' a Nothing check, so it must be present; an empty array leaves narrative as Nothing.
        If crash.CaseSummary.CrashSummary.Narrative.Length > 0 Then
            narrative = String.Empty
            For Each line As String In crash.CaseSummary.CrashSummary.Narrative
                If narrative.Length > 0 Then
                    narrative += Environment.NewLine
                End If
                narrative += line
            Next

            ' When the joined text is RTF, a WinForms RichTextBox parses it and only its plain
            ' Text is kept, so formatting codes do not reach the database. This depends on
            ' System.Windows.Forms being available in the process.
            If narrative.StartsWith("{\rtf1", StringComparison.OrdinalIgnoreCase) Then
                Using rtf As New System.Windows.Forms.RichTextBox()
                    rtf.Rtf = narrative
                    narrative = rtf.Text
                End Using
            End If
        End If

        ' Eight comma-separated ID lists: one for all vehicles, one for all persons, and one per
        ' category, each built from the same unit numbers and PersonIDs that PostCase later posts.
        Dim vehicleIDs As String = String.Empty
        Dim motorVehicleIDs As String = String.Empty
        Dim commercialVehicleIDs As String = String.Empty
        Dim bicycleIDs As String = String.Empty
        Dim personIds As String = String.Empty
        Dim motoristIDs As String = String.Empty
        Dim nonMotoristIDs As String = String.Empty
        Dim witnessIDs As String = String.Empty

        ' Each qualifying unit number is appended with a trailing comma to both the overall list
        ' and the motor-vehicle list, so units 1 and 2 give "1,2," in both until the trim below.
        If crash.MotorVehicle IsNot Nothing Then
            For Each mv As typeMotorVehicle In crash.MotorVehicle
                If (mv IsNot Nothing) AndAlso (mv.VehicleInformation IsNot Nothing) AndAlso (mv.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing) Then
                    If Not String.IsNullOrEmpty(mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) Then
                        If CInt(mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) <> 88 Then
                            vehicleIDs += mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber & ","
                            motorVehicleIDs += mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber & ","
                        End If
                    End If
                End If
            Next
        End If

        ' Commercial units go into the overall vehicle list and the commercial list under the same
        ' filters as motor vehicles.
        If crash.CommercialVehicle IsNot Nothing Then
            For Each cmv As typeMotorVehicle In crash.CommercialVehicle
                If (cmv IsNot Nothing) AndAlso (cmv.VehicleInformation IsNot Nothing) AndAlso (cmv.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing) Then
                    If Not String.IsNullOrEmpty(cmv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) Then
                        If (CInt(cmv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) <> 88) Then
                            vehicleIDs += cmv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber & ","
                            commercialVehicleIDs += cmv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber & ","
                        End If
                    End If
                End If
            Next
        End If

        ' Bicycle units go into the overall vehicle list and the bicycle list.
        If crash.Bicycle IsNot Nothing Then
            For Each b As typeVehicle In crash.Bicycle
                If (b IsNot Nothing) AndAlso (b.VehicleUnitTypeAndNumber IsNot Nothing) Then
                    If Not String.IsNullOrEmpty(b.VehicleUnitTypeAndNumber.UnitNumber) Then
                        If (CInt(b.VehicleUnitTypeAndNumber.UnitNumber) <> 88) Then
                            vehicleIDs += b.VehicleUnitTypeAndNumber.UnitNumber & ","
                            bicycleIDs += b.VehicleUnitTypeAndNumber.UnitNumber & ","
                        End If
                    End If
                End If
            Next
        End If

        ' Drivers, passengers and bus passengers all feed both the overall person list and the
        ' single motorist list, so the motorist list does not distinguish the three roles.
        If crash.Driver IsNot Nothing Then
            For Each d As typeMotorist In crash.Driver
                If (d IsNot Nothing) AndAlso (d.MotoristPersonalInformation IsNot Nothing) Then
                    If Not String.IsNullOrEmpty(d.MotoristPersonalInformation.PersonID) Then
                        If (CInt(d.MotoristPersonalInformation.PersonID) <> 88) Then
                            personIds += d.MotoristPersonalInformation.PersonID & ","
                            motoristIDs += d.MotoristPersonalInformation.PersonID & ","
                        End If
                    End If
                End If
            Next
        End If

        If crash.Passenger IsNot Nothing Then
            For Each p As typeMotorist In crash.Passenger
                If (p IsNot Nothing) AndAlso (p.MotoristPersonalInformation IsNot Nothing) Then
                    If Not String.IsNullOrEmpty(p.MotoristPersonalInformation.PersonID) Then
                        If (CInt(p.MotoristPersonalInformation.PersonID) <> 88) Then
                            personIds += p.MotoristPersonalInformation.PersonID & ","
                            motoristIDs += p.MotoristPersonalInformation.PersonID & ","
                        End If
                    End If
                End If
            Next
        End If

        If crash.BusPassenger IsNot Nothing Then
            For Each bp As typeMotorist In crash.BusPassenger
                If (bp IsNot Nothing) AndAlso (bp.MotoristPersonalInformation IsNot Nothing) Then
                    If Not String.IsNullOrEmpty(bp.MotoristPersonalInformation.PersonID) Then
                        If (CInt(bp.MotoristPersonalInformation.PersonID) <> 88) Then
                            personIds += bp.MotoristPersonalInformation.PersonID & ","
                            motoristIDs += bp.MotoristPersonalInformation.PersonID & ","
                        End If
                    End If
                End If
            Next
        End If

        ' Nonmotorists feed the overall person list and the nonmotorist list.
        If crash.Nonmotorist IsNot Nothing Then
            For Each nm As typeNonmotorist In crash.Nonmotorist
                If (nm IsNot Nothing) AndAlso (nm.NonmotoristPersonalInformation IsNot Nothing) Then
                    If Not String.IsNullOrEmpty(nm.NonmotoristPersonalInformation.PersonID) Then
                        If (CInt(nm.NonmotoristPersonalInformation.PersonID) <> 88) Then
                            personIds += nm.NonmotoristPersonalInformation.PersonID & ","
                            nonMotoristIDs += nm.NonmotoristPersonalInformation.PersonID & ","
                        End If
                    End If
                End If
            Next
        End If

        ' Witnesses feed the overall person list and the witness list.
        If crash.Witness IsNot Nothing Then
            For Each w As typeWitness In crash.Witness
                If (w IsNot Nothing) AndAlso (w.WitnessPersonalInformation IsNot Nothing) Then
                    If Not String.IsNullOrEmpty(w.WitnessPersonalInformation.PersonID) Then
                        If (CInt(w.WitnessPersonalInformation.PersonID) <> 88) Then
                            personIds += w.WitnessPersonalInformation.PersonID & ","
                            witnessIDs += w.WitnessPersonalInformation.PersonID & ","
                        End If
                    End If
                End If
            Next
        End If

        ' Removes the trailing comma, turning "1,2," into "1,2". A category with no entries stays
        ' an empty string and is sent as "" rather than NULL.
        vehicleIDs = vehicleIDs.TrimEnd(","c)
        motorVehicleIDs = motorVehicleIDs.TrimEnd(","c)
        commercialVehicleIDs = commercialVehicleIDs.TrimEnd(","c)
        bicycleIDs = bicycleIDs.TrimEnd(","c)
        personIds = personIds.TrimEnd(","c)
        motoristIDs = motoristIDs.TrimEnd(","c)
        nonMotoristIDs = nonMotoristIDs.TrimEnd(","c)
        witnessIDs = witnessIDs.TrimEnd(","c)

        Dim oIDOfRoadway As Object = DBNull.Value
        Dim oIDOfIntersectingRoadway As Object = DBNull.Value
        ' Roadway IDs are converted with CInt inside an empty Catch, so numeric text such as "95"
        ' becomes 95 while text such as "I-95" silently leaves the value as DBNull.
        If (crash.CaseSummary.CrashSummary.CrashLocation IsNot Nothing) AndAlso (crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem IsNot Nothing) Then
            If crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.IDOfRoadway IsNot Nothing Then
                Try
                    oIDOfRoadway = CInt(crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.IDOfRoadway)
                Catch
                End Try
            End If
            If crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.IDOfIntersectingRoadway IsNot Nothing Then
                Try
                    oIDOfIntersectingRoadway = CInt(crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.IDOfIntersectingRoadway)
                Catch
                End Try
            End If
        End If

        Dim oDstNrstLndmrk As Object = DBNull.Value
        ' Each of the four landmark values is taken from OffsetFromNearestLandmark when that
        ' element exists and stays DBNull otherwise.
        If (crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark IsNot Nothing) Then oDstNrstLndmrk = crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DistanceFromNearestLandmark

        Dim oUnitOfMsr As Object = DBNull.Value
        If (crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark IsNot Nothing) Then oUnitOfMsr = crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure

        Dim oDirFrmNrstLndmrk As Object = DBNull.Value
        If (crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark IsNot Nothing) Then oDirFrmNrstLndmrk = crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DirectionFromNearestLandmark

        Dim oDescOfNrstLndmrk As Object = DBNull.Value
        If (crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark IsNot Nothing) Then oDescOfNrstLndmrk = crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DescriptionOfNearestLandmark

        Dim oRouteClass As Object = DBNull.Value
        Dim oRouteID As Object = DBNull.Value
        Dim oMileMarker As Object = DBNull.Value
        Dim oStatusID As Object = DBNull.Value
        ' DOTSpecific, when present, can override the DOT case number, which PostCase always
        ' passes as 0, and supplies route class, route ID, mile marker and status as-is.
        If (crash.DOTSpecific IsNot Nothing) Then
            If (crash.DOTSpecific.DOTCaseNumber.HasValue) Then iDOTCaseNumber = crash.DOTSpecific.DOTCaseNumber.Value
            oRouteClass = crash.DOTSpecific.RouteClass
            oRouteID = crash.DOTSpecific.RouteID
            oMileMarker = crash.DOTSpecific.MileMarker
            oStatusID = crash.DOTSpecific.StatusID
        End If

        ''
        '' determine person to assigne
        ''
        Dim sAssignedTo As String = Nothing

        ' Fatal crashes take priority: a crash that is both fatal and a qualifying commercial
        ' vehicle crash is assigned to AssignToFatal. When neither applies, sAssignedTo stays
        ' Nothing.
        If Utilities.IsFatalCrash(crash) Then
            sAssignedTo = CurrentConfiguration.AssignToFatal
        ElseIf Utilities.IsQualifyingCommercialVehicleCrash(crash) Then
            sAssignedTo = CurrentConfiguration.AssignToQualifyingCMV
        End If

        Dim oAssignedTo As Object = DBNull.Value
        If Not String.IsNullOrEmpty(sAssignedTo) Then
            ' GetUserID returns 0 for an unknown user name, and only a positive ID is sent;
            ' otherwise @AssignedTo stays DBNull.
            Dim iAssignedTo = GetUserID(sAssignedTo)
            If iAssignedTo > 0 Then
                oAssignedTo = iAssignedTo
            End If
        End If

        ''
        '' set up parameters
        ''
        Dim sqlCommand As New SqlCommand
        ' For stored procedures SqlClient binds parameters by name, so the order of the Add calls
        ' does not matter; only the name "@RETURN_VALUE" is relied on when reading the result.
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostCrash]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            .Parameters.Add(GetInputParameter("@CrashReportID", SqlDbType.Int, iCrashReportID))
            .Parameters.Add(GetInputParameter("@DOTCaseNumber", SqlDbType.Int, iDOTCaseNumber))
            .Parameters.Add(GetInputParameter("@CaseIdentifier", SqlDbType.VarChar, crash.CaseSummary.CrashSummary.CaseIdentifier))
            ' The three counts come from the report's own EntityCounts as stated, not from the
            ' lengths of the vehicle or person lists.
            .Parameters.Add(GetInputParameter("@CountOfMotorVehicles", SqlDbType.Int, crash.CaseSummary.CrashSummary.EntityCounts.CountOfMotorVehicles))
            .Parameters.Add(GetInputParameter("@CountOfNonMotorists", SqlDbType.Int, crash.CaseSummary.CrashSummary.EntityCounts.CountOfNonmotorists))
            .Parameters.Add(GetInputParameter("@CountOfWitnesses", SqlDbType.Int, crash.CaseSummary.CrashSummary.EntityCounts.CountOfWitnessess))
            .Parameters.Add(GetInputParameter("@TrafficwayClassType", SqlDbType.Int, crash.CaseSummary.CrashSummary.CrashClassification.TrafficwayClassType))
            .Parameters.Add(GetInputParameter("@TrafficwayOwnershipType", SqlDbType.Int, crash.CaseSummary.CrashSummary.CrashClassification.TrafficwayOwnershipType))
            .Parameters.Add(GetInputParameter("@CrashDate", SqlDbType.Date, conDtCrash))
            .Parameters.Add(GetInputParameter("@CrashDateYear", SqlDbType.Int, conDtCrashYear))
            .Parameters.Add(GetInputParameter("@CrashDateMonth", SqlDbType.Int, conDtCrashMonth))
            .Parameters.Add(GetInputParameter("@CrashDateDay", SqlDbType.Int, conDtCrashDay))
            .Parameters.Add(GetInputParameter("@CrashTime", SqlDbType.Time, conTmCrash))
            .Parameters.Add(GetInputParameter("@CrashTimeHour", SqlDbType.Int, conTmCrashHour))
            .Parameters.Add(GetInputParameter("@CrashTimeMinute", SqlDbType.Int, conTmCrashMinute))
            ' CrashSeverity is passed as a fixed-length Char value without conversion.
            .Parameters.Add(GetInputParameter("@CrashSeverity", SqlDbType.Char, crash.CaseSummary.CrashSummary.CrashSeverity))
            .Parameters.Add(GetInputParameter("@CrashTownName", SqlDbType.VarChar, crash.CaseSummary.CrashSummary.CrashTownName))
            .Parameters.Add(GetInputParameter("@CrashTownID", SqlDbType.Int, crash.CaseSummary.CrashSummary.CrashTownID))
            .Parameters.Add(GetInputParameter("@Latitude", SqlDbType.Decimal, conLatitude))
            .Parameters.Add(GetInputParameter("@Longitude", SqlDbType.Decimal, conLongitude))
            .Parameters.Add(GetInputParameter("@NameOfRoadway", SqlDbType.VarChar, crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.NameOfRoadway))
            .Parameters.Add(GetInputParameter("@IDOfRoadway", SqlDbType.Int, oIDOfRoadway))
            .Parameters.Add(GetInputParameter("@NameOfIntersectingRoadway", SqlDbType.VarChar, crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.NameOfIntersectingRoadway))
            .Parameters.Add(GetInputParameter("@IDOfIntersectingRoadway", SqlDbType.Int, oIDOfIntersectingRoadway))
            .Parameters.Add(GetInputParameter("@DistanceFromNearestLandmark", SqlDbType.Float, oDstNrstLndmrk))
            .Parameters.Add(GetInputParameter("@UnitOfMeasureFromNearestLandmark", SqlDbType.VarChar, oUnitOfMsr))
            .Parameters.Add(GetInputParameter("@DirectionFromNearestLandmark", SqlDbType.VarChar, oDirFrmNrstLndmrk))
            .Parameters.Add(GetInputParameter("@DescriptionOfNearestLandmark", SqlDbType.VarChar, oDescOfNrstLndmrk))
            .Parameters.Add(GetInputParameter("@FirstHarmfulEvent", SqlDbType.Int, crash.CaseSummary.CrashSummary.FirstHarmfulEvent))
            .Parameters.Add(GetInputParameter("@LocationOfFirstHarmfulEvent", SqlDbType.Int, crash.CaseSummary.CrashSummary.LocationOfFirstHarmfulEventRelativeToTheTrafficway))
            .Parameters.Add(GetInputParameter("@MannerOfCrashCollisionImpact", SqlDbType.Int, crash.CaseSummary.CrashSummary.MannerOfCrashCollisionImpact))
            .Parameters.Add(GetInputParameter("@WeatherCondition1", SqlDbType.Int, weatherCondition1))
            .Parameters.Add(GetInputParameter("@WeatherCondition2", SqlDbType.Int, weatherCondition2))
            .Parameters.Add(GetInputParameter("@LightCondition", SqlDbType.Int, crash.CaseSummary.CrashSummary.LightCondition))
            .Parameters.Add(GetInputParameter("@TrafficSurfaceCondition", SqlDbType.Int, crash.CaseSummary.CrashSummary.TrafficSurfaceCondition))
            .Parameters.Add(GetInputParameter("@ContributingCircumstancesEnvironment1", SqlDbType.Int, contributingCircumstancesEnvironment1))
            .Parameters.Add(GetInputParameter("@ContributingCircumstancesEnvironment2", SqlDbType.Int, contributingCircumstancesEnvironment2))
            .Parameters.Add(GetInputParameter("@ContributingCircumstancesEnvironment3", SqlDbType.Int, contributingCircumstancesEnvironment3))
            .Parameters.Add(GetInputParameter("@ContributingCircumstancesRoad1", SqlDbType.Int, contributingCircumstancesRoad1))
            .Parameters.Add(GetInputParameter("@ContributingCircumstancesRoad2", SqlDbType.Int, contributingCircumstancesRoad2))
            .Parameters.Add(GetInputParameter("@ContributingCircumstancesRoad3", SqlDbType.Int, contributingCircumstancesRoad3))
            .Parameters.Add(GetInputParameter("@CrashSpecificLocation", SqlDbType.Int, crash.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation))
            .Parameters.Add(GetInputParameter("@TypeOfIntersection", SqlDbType.Int, crash.CaseSummary.CrashSummary.TypeOfIntersection))
            .Parameters.Add(GetInputParameter("@SchoolBusRelated", SqlDbType.Int, crash.CaseSummary.CrashSummary.SchoolBusRelated))
            .Parameters.Add(GetInputParameter("@IsCrashRelatedToAWorkZone", SqlDbType.Int, crash.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone))
            .Parameters.Add(GetInputParameter("@LocationOfCrashRelativeToWorkZone", SqlDbType.Int, crash.CaseSummary.CrashSummary.WorkZoneRelated.LocationOfCrashRelativeToWorkZone))
            .Parameters.Add(GetInputParameter("@TypeOfWorkZone", SqlDbType.Int, crash.CaseSummary.CrashSummary.WorkZoneRelated.TypeOfWorkZone))
            .Parameters.Add(GetInputParameter("@WorkerPresence", SqlDbType.Int, crash.CaseSummary.CrashSummary.WorkZoneRelated.WorkerPresence))
            .Parameters.Add(GetInputParameter("@LawEnforcementPresence", SqlDbType.Int, crash.CaseSummary.CrashSummary.WorkZoneRelated.LawEnforcementPresence))
            .Parameters.Add(GetInputParameter("@WereVehiclesMovedPriorToPoliceArrival", SqlDbType.Int, crash.CaseSummary.CrashSummary.WereVehiclesMovedPriorToPoliceArrival))
            .Parameters.Add(GetInputParameter("@Narrative", SqlDbType.VarChar, narrative))
            ' The agency ID stored with the crash comes from SourceOfInformation in the law
            ' enforcement summary.
            .Parameters.Add(GetInputParameter("@LawEnforcementAgencyID", SqlDbType.VarChar, crash.CaseSummary.LawEnforcementSummary.SourceOfInformation))
            .Parameters.Add(GetInputParameter("@OfficerFirstName", SqlDbType.VarChar, crash.CaseSummary.LawEnforcementSummary.OfficerInformation.OfficerFirstName))
            .Parameters.Add(GetInputParameter("@OfficerLastName", SqlDbType.VarChar, crash.CaseSummary.LawEnforcementSummary.OfficerInformation.OfficerLastName))
            .Parameters.Add(GetInputParameter("@BadgeNumber", SqlDbType.VarChar, crash.CaseSummary.LawEnforcementSummary.OfficerInformation.BadgeNumber))
            .Parameters.Add(GetInputParameter("@SupervisorName", SqlDbType.VarChar, crash.CaseSummary.LawEnforcementSummary.OfficerInformation.SupervisorName))
            .Parameters.Add(GetInputParameter("@OfficerSignature", SqlDbType.VarChar, crash.CaseSummary.LawEnforcementSummary.OfficerInformation.OfficerSignature))
            .Parameters.Add(GetInputParameter("@ApprovalDate", SqlDbType.DateTime, crash.CaseSummary.LawEnforcementSummary.ApprovalDate))
            .Parameters.Add(GetInputParameter("@PoliceCaseStatus", SqlDbType.VarChar, crash.CaseSummary.LawEnforcementSummary.PoliceCaseStatus))
            .Parameters.Add(GetInputParameter("@CrashReportSubmissionDate", SqlDbType.DateTime, crash.CaseSummary.LawEnforcementSummary.CrashReportSubmissionDate))
            .Parameters.Add(GetInputParameter("@ReportRevisionStatus", SqlDbType.Bit, crash.CaseSummary.LawEnforcementSummary.ReportRevisionStatus))
            .Parameters.Add(GetInputParameter("@RelatedCaseIdentifiers", SqlDbType.VarChar, relatedCaseIdentifers))
            .Parameters.Add(GetInputParameter("@RouteClass", SqlDbType.Int, oRouteClass))
            .Parameters.Add(GetInputParameter("@RouteID", SqlDbType.Int, oRouteID))
            .Parameters.Add(GetInputParameter("@MileMarker", SqlDbType.Decimal, oMileMarker))
            .Parameters.Add(GetInputParameter("@AssignedTo", SqlDbType.Int, oAssignedTo))
            ' StatusID comes from DOTSpecific and stays DBNull when that block is absent.
            .Parameters.Add(GetInputParameter("@StatusID", SqlDbType.VarChar, oStatusID))
            ' The ID lists built above are sent here, letting the procedure know the full set of
            ' vehicle and person IDs before the child rows arrive.
            .Parameters.Add(GetInputParameter("@VehicleIDs", SqlDbType.VarChar, vehicleIDs))
            .Parameters.Add(GetInputParameter("@MotorVehicleIDs", SqlDbType.VarChar, motorVehicleIDs))
            .Parameters.Add(GetInputParameter("@CommercialVehicleIDs", SqlDbType.VarChar, commercialVehicleIDs))
            .Parameters.Add(GetInputParameter("@BicycleIDs", SqlDbType.VarChar, bicycleIDs))
            .Parameters.Add(GetInputParameter("@PersonIDs", SqlDbType.VarChar, personIds))
            .Parameters.Add(GetInputParameter("@MotoristIDs", SqlDbType.VarChar, motoristIDs))
            .Parameters.Add(GetInputParameter("@NonMotoristIDs", SqlDbType.VarChar, nonMotoristIDs))
            .Parameters.Add(GetInputParameter("@WitnessIDs", SqlDbType.VarChar, witnessIDs))
            ' Unlike the other Post procedures, @UserName here carries the assignee name, or
            ' Nothing, rather than the UserName constant.
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, sAssignedTo))
            ' The return parameter is added last and later read by name through the Parameters
            ' collection.
            Dim parameter As New SqlParameter("@RETURN_VALUE", SqlDbType.Int)
            parameter.Direction = ParameterDirection.ReturnValue
            .Parameters.Add(parameter)
        End With

        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
            ' The RETURN status is taken as the crash ID; PostCase treats any value of 0 or below
            ' as failure to post.
            iCrashID = CInt(sqlCommand.Parameters("@RETURN_VALUE").Value)
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostCrash: " & ex.Message, ex)
        Finally
            ' Closes the connection whether or not the procedure succeeded.
            If sqlCommand.Connection.State <> ConnectionState.Closed Then 'Closed=0
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try

        Return iCrashID
    End Function

    ''' <summary>
    ''' Sends the diagram text for a crash with the fixed audit name. Diagram Nothing leaves the
    ''' content parameter's Value unset, and nothing is read back.
    ''' </summary>
    Private Shared Sub PostDiagram(ByVal iCrashID As Integer, diagram As String)
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostDiagram]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            ' VarChar with no Size, so SqlClient sizes it from the diagram text length.
            .Parameters.Add(GetInputParameter("@DiagramContent", SqlDbType.VarChar, diagram))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))
        End With
        Try
            ' A new connection per call, opened inside Try so failures carry this method's name.
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostDiagram: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try
    End Sub
#End Region

#Region " Vehicle "
    ''' <summary>
    ''' Posts the general vehicle row and then its damage-area and property-damage child rows. The
    ''' vehicle ID is not generated by the database: it is the unit number converted with CInt, and
    ''' it is returned so callers can link motor-vehicle rows to it.
    ''' </summary>
    Private Shared Function PostVehicle(iCrashID As Integer, vehicle As typeVehicle) As Integer

        ''
        '' get vehicle id
        ''
        Dim iVehicleId As Integer = CInt(vehicle.VehicleUnitTypeAndNumber.UnitNumber)

        ''
        '' get owner information
        ''
        Dim oNameOfOwner As Object = DBNull.Value
        ' All owner fields start as DBNull; owner name, email and phone come from
        ' VehicleOwnerInformation, and the address fields only when PhysicalAddressOfOwner is
        ' present too.
        Dim oOwnerStreetAddress As Object = DBNull.Value
        Dim oOwnerCity As Object = DBNull.Value
        Dim oOwnerState As Object = DBNull.Value
        Dim oOwnerCountry As Object = DBNull.Value
        Dim oOwnerPostalCode As Object = DBNull.Value
        Dim oOwnerEmailAddress As Object = DBNull.Value
        Dim oOwnerPhone As Object = DBNull.Value
        If (vehicle.VehicleOwnerInformation IsNot Nothing) Then
            oNameOfOwner = vehicle.VehicleOwnerInformation.NameOfOwner
            oOwnerEmailAddress = vehicle.VehicleOwnerInformation.ElectronicMailAddress
            oOwnerPhone = vehicle.VehicleOwnerInformation.Telephone

            If (vehicle.VehicleOwnerInformation.PhysicalAddressOfOwner IsNot Nothing) Then
                oOwnerStreetAddress = vehicle.VehicleOwnerInformation.PhysicalAddressOfOwner.StreetAddressOrPostOfficeBox
                oOwnerCity = vehicle.VehicleOwnerInformation.PhysicalAddressOfOwner.City
                oOwnerState = vehicle.VehicleOwnerInformation.PhysicalAddressOfOwner.StateCode
                oOwnerPostalCode = vehicle.VehicleOwnerInformation.PhysicalAddressOfOwner.PostalCode
                If (vehicle.VehicleOwnerInformation.PhysicalAddressOfOwner.CountryName.HasValue) AndAlso (vehicle.VehicleOwnerInformation.PhysicalAddressOfOwner.CountryName.HasValue) Then
                    ' The country is stored as the enum member's name text, not its numeric value.
                    oOwnerCountry = vehicle.VehicleOwnerInformation.PhysicalAddressOfOwner.CountryName.Value.ToString
                End If
            End If
        End If

        ''
        '' get direction of travel before crash
        ''
        Dim oDirectionOfTravel As Object = DBNull.Value
        ' Direction defaults to the enum's numeric value as text, then N, S, E and W are replaced
        ' by their letters; any other member keeps its number as text. The result is sent in a
        ' Char parameter.
        Dim oDirectionIsUnknown As Object = DBNull.Value
        If (vehicle.DirectionOfTravelBeforeCrash IsNot Nothing) Then
            If (vehicle.DirectionOfTravelBeforeCrash.LogDirection.HasValue) Then
                oDirectionOfTravel = CStr(CInt(vehicle.DirectionOfTravelBeforeCrash.LogDirection.Value))
                If (vehicle.DirectionOfTravelBeforeCrash.LogDirection.Value = typeVehicleDirectionOfTravelBeforeCrashLogDirection.N) Then
                    oDirectionOfTravel = "N"
                ElseIf (vehicle.DirectionOfTravelBeforeCrash.LogDirection.Value = typeVehicleDirectionOfTravelBeforeCrashLogDirection.S) Then
                    oDirectionOfTravel = "S"
                ElseIf (vehicle.DirectionOfTravelBeforeCrash.LogDirection.Value = typeVehicleDirectionOfTravelBeforeCrashLogDirection.E) Then
                    oDirectionOfTravel = "E"
                ElseIf (vehicle.DirectionOfTravelBeforeCrash.LogDirection.Value = typeVehicleDirectionOfTravelBeforeCrashLogDirection.W) Then
                    oDirectionOfTravel = "W"
                End If
            End If

            ' DirectionIsUnknown is carried separately as a Bit and can be set whether or not
            ' LogDirection has a value.
            If (vehicle.DirectionOfTravelBeforeCrash.DirectionIsUnknown.HasValue) Then
                oDirectionIsUnknown = vehicle.DirectionOfTravelBeforeCrash.DirectionIsUnknown.Value
            End If
        End If

        ''
        '' get roadway 
        ''
        Dim oRoadwayAlignment As Object = DBNull.Value
        ' Alignment and grade are sent as their numeric enum values, or DBNull when absent.
        Dim oRoadwayGrade As Object = DBNull.Value
        If (vehicle.RoadwayAlignmentAndGrade IsNot Nothing) Then
            If (vehicle.RoadwayAlignmentAndGrade.RoadwayAlignment.HasValue) Then
                oRoadwayAlignment = CInt(vehicle.RoadwayAlignmentAndGrade.RoadwayAlignment.Value)
            End If

            If (vehicle.RoadwayAlignmentAndGrade.RoadwayGrade.HasValue) Then
                oRoadwayGrade = CInt(vehicle.RoadwayAlignmentAndGrade.RoadwayGrade.Value)
            End If
        End If

        ''
        '' get vehicle damage
        ''
        Dim oInitialContactPoint As Object = DBNull.Value
        ' Contact point and damage extent are numeric enum values and stay DBNull when
        ' VehicleDamage or the field is missing.
        Dim oExtentOfVehicleDamage As Object = DBNull.Value
        If (vehicle.VehicleDamage IsNot Nothing) Then
            If (vehicle.VehicleDamage.InitialContactPoint.HasValue) Then
                oInitialContactPoint = CInt(vehicle.VehicleDamage.InitialContactPoint.Value)
            End If

            If (vehicle.VehicleDamage.ExtentOfVehicleDamage.HasValue) Then
                oExtentOfVehicleDamage = CInt(vehicle.VehicleDamage.ExtentOfVehicleDamage.Value)
            End If
        End If

        ''
        '' get sequence of events
        ''
        Dim oSequenceOfEvents1 As Object = DBNull.Value
        ' Up to four events are sent, each position checked on its own: [5, Nothing, 7] gives 5,
        ' DBNull, 7 and DBNull; a fifth entry is ignored.
        Dim oSequenceOfEvents2 As Object = DBNull.Value
        Dim oSequenceOfEvents3 As Object = DBNull.Value
        Dim oSequenceOfEvents4 As Object = DBNull.Value
        If (vehicle.SequenceOfEvents IsNot Nothing) Then
            If (vehicle.SequenceOfEvents.Length > 0) AndAlso (vehicle.SequenceOfEvents(0).HasValue) Then
                oSequenceOfEvents1 = CInt(vehicle.SequenceOfEvents(0).Value)
            End If

            If (vehicle.SequenceOfEvents.Length > 1) AndAlso (vehicle.SequenceOfEvents(1).HasValue) Then
                oSequenceOfEvents2 = CInt(vehicle.SequenceOfEvents(1).Value)
            End If

            If (vehicle.SequenceOfEvents.Length > 2) AndAlso (vehicle.SequenceOfEvents(2).HasValue) Then
                oSequenceOfEvents3 = CInt(vehicle.SequenceOfEvents(2).Value)
            End If

            If (vehicle.SequenceOfEvents.Length > 3) AndAlso (vehicle.SequenceOfEvents(3).HasValue) Then
                oSequenceOfEvents4 = CInt(vehicle.SequenceOfEvents(3).Value)
            End If
        End If

        ''
        '' get most harmful event for this vihicle
        ''
        Dim oMostHarmfulEvent As Object = DBNull.Value
        ' Requires both the container and its Event value; either missing gives DBNull.
        If (vehicle.MostHarmfulEventForThisVehicle IsNot Nothing) AndAlso (vehicle.MostHarmfulEventForThisVehicle.Event.HasValue) Then
            oMostHarmfulEvent = CInt(vehicle.MostHarmfulEventForThisVehicle.Event.Value)
        End If

        ''
        '' get contributing circumstances 
        ''
        Dim oContributingCircumstancesVehicle1 As Object = DBNull.Value
        ' Only the first two vehicle circumstances are sent; later entries are ignored.
        Dim oContributingCircumstancesVehicle2 As Object = DBNull.Value
        If (vehicle.ContributingCircumstancesVehicle IsNot Nothing) Then
            If (vehicle.ContributingCircumstancesVehicle.Length > 0) AndAlso (vehicle.ContributingCircumstancesVehicle(0).HasValue) Then
                oContributingCircumstancesVehicle1 = CInt(vehicle.ContributingCircumstancesVehicle(0).Value)
            End If

            If (vehicle.ContributingCircumstancesVehicle.Length > 1) AndAlso (vehicle.ContributingCircumstancesVehicle(1).HasValue) Then
                oContributingCircumstancesVehicle2 = CInt(vehicle.ContributingCircumstancesVehicle(1).Value)
            End If
        End If

        ''
        '' get vehicle damage areas
        ''
        Dim sVehicleDamageAreas As String = String.Empty
        ' Builds a comma list of the numeric damaged-area values, so areas with values 3 and 12
        ' give "3,12". Items that are Nothing or of another type are skipped. The same areas are
        ' also posted one row each after the vehicle row.
        If ((vehicle.VehicleDamage IsNot Nothing) AndAlso (vehicle.VehicleDamage.DamagedAreas IsNot Nothing) AndAlso (vehicle.VehicleDamage.DamagedAreas.Count > 0)) Then
            For Each oDamagedAreaObj As Object In vehicle.VehicleDamage.DamagedAreas
                If ((oDamagedAreaObj IsNot Nothing) And (TypeOf oDamagedAreaObj Is typeVehicleVehicleDamageDamagedAreas)) Then
                    Dim damagedArea As typeVehicleVehicleDamageDamagedAreas = CType(oDamagedAreaObj, typeVehicleVehicleDamageDamagedAreas)
                    If (sVehicleDamageAreas.Length > 0) Then
                        sVehicleDamageAreas += ","
                    End If
                    sVehicleDamageAreas += CInt(damagedArea).ToString
                End If
            Next
        End If

        ''
        '' get posted statutory speed limit
        ''
        Dim oPostedStatutorySpeedLimit As Object = DBNull.Value
        ' Member names of the form ItemN become N, so "Item35" gives 35; "NotApplicable" gives 88
        ' and "Unknown" gives 99. Any other name leaves the value DBNull.
        If (vehicle.PostedStatutorySpeedLimit.HasValue) Then
            Dim sTmp As String = vehicle.PostedStatutorySpeedLimit.Value.ToString
            If (sTmp.StartsWith("Item")) Then
                oPostedStatutorySpeedLimit = CInt(vehicle.PostedStatutorySpeedLimit.Value.ToString.Replace("Item", ""))
            ElseIf (sTmp.Equals("NotApplicable")) Then
                oPostedStatutorySpeedLimit = 88
            ElseIf (sTmp.Equals("Unknown")) Then
                oPostedStatutorySpeedLimit = 99
            End If
        End If

        ''
        '' set up parameters
        ''
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostVehicle]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            ' @VehicleID is the unit number, so two vehicles with the same unit number in one
            ' crash post under the same ID.
            .Parameters.Add(GetInputParameter("@VehicleID", SqlDbType.Int, iVehicleId))
            .Parameters.Add(GetInputParameter("@VehicleIdentificationNumber", SqlDbType.VarChar, vehicle.VehicleIdentificationNumber))
            .Parameters.Add(GetInputParameter("@VehicleUnitType", SqlDbType.Int, vehicle.VehicleUnitTypeAndNumber.UnitType))
            .Parameters.Add(GetInputParameter("@VehicleMake", SqlDbType.VarChar, vehicle.VehicleMake))
            .Parameters.Add(GetInputParameter("@VehicleModelYear", SqlDbType.Int, CInt(vehicle.VehicleModelYear)))
            .Parameters.Add(GetInputParameter("@VehicleModel", SqlDbType.VarChar, vehicle.VehicleModel))
            .Parameters.Add(GetInputParameter("@VehicleColor", SqlDbType.VarChar, vehicle.VehicleColor))
            .Parameters.Add(GetInputParameter("@OwnerName", SqlDbType.VarChar, oNameOfOwner))
            .Parameters.Add(GetInputParameter("@OwnerStreetAddress", SqlDbType.VarChar, oOwnerStreetAddress))
            .Parameters.Add(GetInputParameter("@OwnerCity", SqlDbType.VarChar, oOwnerCity))
            .Parameters.Add(GetInputParameter("@OwnerState", SqlDbType.Char, oOwnerState))
            .Parameters.Add(GetInputParameter("@OwnerCountry", SqlDbType.VarChar, oOwnerCountry))
            .Parameters.Add(GetInputParameter("@OwnerPostalCode", SqlDbType.VarChar, oOwnerPostalCode))
            .Parameters.Add(GetInputParameter("@OwnerEmailAddress", SqlDbType.VarChar, oOwnerEmailAddress))
            .Parameters.Add(GetInputParameter("@OwnerPhone", SqlDbType.VarChar, oOwnerPhone))
            .Parameters.Add(GetInputParameter("@OwnerInformationSameAsDriver", SqlDbType.Bit, vehicle.VehicleOwnerInformationSameAsDriver))
            .Parameters.Add(GetInputParameter("@TotalOccupantsInVehicle", SqlDbType.Int, vehicle.TotalOccupantsInVehicle))
            ' Nullable enums become their Integer value or DBNull through the If operator; the
            ' same pattern is used for every optional enum below.
            .Parameters.Add(GetInputParameter("@SpecialFunctionOfVehicleInOperation", SqlDbType.Int, If(Not (vehicle.SpecialFunctionOfVehicleInOperation.HasValue), DBNull.Value, CType(vehicle.SpecialFunctionOfVehicleInOperation.Value, Integer))))
            .Parameters.Add(GetInputParameter("@EmergencyVehicleUse", SqlDbType.Int, If(Not (vehicle.EmergencyVehicleUse.HasValue), DBNull.Value, CType(vehicle.EmergencyVehicleUse.Value, Integer))))
            .Parameters.Add(GetInputParameter("@PostedStatutorySpeedLimit", SqlDbType.Int, oPostedStatutorySpeedLimit))
            .Parameters.Add(GetInputParameter("@DirectionOfTravelBeforeCrash", SqlDbType.Char, oDirectionOfTravel))
            .Parameters.Add(GetInputParameter("@DirectionIsUnknown", SqlDbType.Bit, oDirectionIsUnknown))
            .Parameters.Add(GetInputParameter("@TrafficwayDescription", SqlDbType.Int, If(Not (vehicle.TrafficwayDescription.HasValue), DBNull.Value, CType(vehicle.TrafficwayDescription.Value, Integer))))
            ' TotalLanesInRoadway is converted with CInt when present and sent as DBNull when
            ' Nothing.
            .Parameters.Add(GetInputParameter("@TotalLanesInRoadway", SqlDbType.Int, If(vehicle.TotalLanesInRoadway Is Nothing, DBNull.Value, CInt(vehicle.TotalLanesInRoadway))))
            .Parameters.Add(GetInputParameter("@RoadwayAlignment", SqlDbType.Int, oRoadwayAlignment))
            .Parameters.Add(GetInputParameter("@RoadwayGrade", SqlDbType.Int, oRoadwayGrade))
            .Parameters.Add(GetInputParameter("@TrafficControlDeviceType", SqlDbType.Int, If(Not (vehicle.TrafficControlDevice.DeviceType.HasValue), DBNull.Value, CType(vehicle.TrafficControlDevice.DeviceType.Value, Integer))))
            .Parameters.Add(GetInputParameter("@TrafficControlDeviceStatus", SqlDbType.Int, If(Not (vehicle.TrafficControlDevice.DeviceStatus.HasValue), DBNull.Value, CType(vehicle.TrafficControlDevice.DeviceStatus.Value, Integer))))
            .Parameters.Add(GetInputParameter("@VehicleAction", SqlDbType.Int, If(Not (vehicle.VehicleAction.HasValue), DBNull.Value, CType(vehicle.VehicleAction.Value, Integer))))
            .Parameters.Add(GetInputParameter("@InitialContactPoint", SqlDbType.Int, oInitialContactPoint))
            .Parameters.Add(GetInputParameter("@ExtentOfVehicleDamage", SqlDbType.Int, oExtentOfVehicleDamage))
            .Parameters.Add(GetInputParameter("@SequenceOfEvents1", SqlDbType.Int, oSequenceOfEvents1))
            .Parameters.Add(GetInputParameter("@SequenceOfEvents2", SqlDbType.Int, oSequenceOfEvents2))
            .Parameters.Add(GetInputParameter("@SequenceOfEvents3", SqlDbType.Int, oSequenceOfEvents3))
            .Parameters.Add(GetInputParameter("@SequenceOfEvents4", SqlDbType.Int, oSequenceOfEvents4))
            .Parameters.Add(GetInputParameter("@MostHarmfulEventForThisVehicle", SqlDbType.Int, oMostHarmfulEvent))
            .Parameters.Add(GetInputParameter("@HitAndRunStatus", SqlDbType.Bit, If(Not (vehicle.HitAndRunStatus.HasValue), DBNull.Value, CType(vehicle.HitAndRunStatus.Value, Boolean))))
            .Parameters.Add(GetInputParameter("@Towed", SqlDbType.Int, If(Not (vehicle.Towed.HasValue), DBNull.Value, CType(vehicle.Towed.Value, Integer))))
            .Parameters.Add(GetInputParameter("@TowedTo", SqlDbType.VarChar, vehicle.TowedTo))
            .Parameters.Add(GetInputParameter("@ContributingCircumstancesVehicle1", SqlDbType.Int, oContributingCircumstancesVehicle1))
            .Parameters.Add(GetInputParameter("@ContributingCircumstancesVehicle2", SqlDbType.Int, oContributingCircumstancesVehicle2))
            .Parameters.Add(GetInputParameter("@WasSerialNumberRemoved", SqlDbType.Bit, If(Not (vehicle.WasSerialNumberRemoved.HasValue), DBNull.Value, CType(vehicle.WasSerialNumberRemoved.Value, Boolean))))
            .Parameters.Add(GetInputParameter("@WereBikeLanesOrSharrowsPresent", SqlDbType.Bit, If(Not (vehicle.WereBikeLanesOrSharrowsPresent.HasValue), DBNull.Value, CType(vehicle.WereBikeLanesOrSharrowsPresent.Value, Boolean))))
            .Parameters.Add(GetInputParameter("@NameOfRoadwayOnWhichVehicleWasTraveling", SqlDbType.VarChar, vehicle.RoadwayOnWhichVehicleWasTraveling.NameOfRoadwayOnWhichVehicleWasTraveling))
            .Parameters.Add(GetInputParameter("@VehicleWasNotOnRoadway", SqlDbType.Bit, If(Not (vehicle.RoadwayOnWhichVehicleWasTraveling.VehicleWasNotOnRoadway.HasValue), DBNull.Value, CType(vehicle.RoadwayOnWhichVehicleWasTraveling.VehicleWasNotOnRoadway.Value, Boolean))))
            ' The comma list built above is sent even when empty, as "".
            .Parameters.Add(GetInputParameter("@VehicleDamageAreas", SqlDbType.VarChar, sVehicleDamageAreas))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))

        End With

        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            ' No return value is read; the vehicle ID was fixed locally before the call.
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostVehicle: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try

        ''
        '' insert damaged area(s)
        ''
        If ((vehicle.VehicleDamage IsNot Nothing) AndAlso (vehicle.VehicleDamage.DamagedAreas IsNot Nothing) AndAlso (vehicle.VehicleDamage.DamagedAreas.Count > 0)) Then
            ' Damaged areas are posted after the vehicle row so each one can reference it; the
            ' filter matches the one used for the comma list above.
            For Each oDamagedAreaObj As Object In vehicle.VehicleDamage.DamagedAreas
                If ((oDamagedAreaObj IsNot Nothing) And (TypeOf oDamagedAreaObj Is typeVehicleVehicleDamageDamagedAreas)) Then
                    Dim damagedArea As typeVehicleVehicleDamageDamagedAreas = CType(oDamagedAreaObj, typeVehicleVehicleDamageDamagedAreas)
                    PostVehicleDamageArea(iCrashID, iVehicleId, damagedArea)
                End If
            Next
        End If

        ''
        '' insert property damage(s)
        ''
        If (vehicle.PropertyDamage IsNot Nothing) AndAlso (vehicle.PropertyDamage.Length > 0) Then
            ' Each non-Nothing property damage entry becomes its own row tied to the crash and
            ' vehicle IDs.
            For Each propertyDamage As typeVehiclePropertyDamage In vehicle.PropertyDamage
                If (propertyDamage IsNot Nothing) Then
                    PostPropertyDamage(iCrashID, iVehicleId, propertyDamage)
                End If
            Next
        End If

        ' The unit number used as the vehicle ID, which PostCase passes to PostMotorVehicle.
        Return iVehicleId
    End Function

    ''' <summary>
    ''' Posts a single damaged area for one vehicle, sent as the enum's numeric value with the fixed
    ''' audit name.
    ''' </summary>
    Private Shared Sub PostVehicleDamageArea(iCrashID As Integer, vehicleId As Integer, damagedArea As typeVehicleVehicleDamageDamagedAreas)
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostVehicleDamageArea]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            .Parameters.Add(GetInputParameter("@VehicleID", SqlDbType.Int, vehicleId))
            .Parameters.Add(GetInputParameter("@DamagedArea", SqlDbType.Int, CInt(damagedArea)))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))
        End With
        Try
            ' A new connection per row, so a vehicle with four damaged areas opens and closes four
            ' connections.
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostVehicleDamageArea: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Posts one property damage entry, owner name and description, for a vehicle; Nothing text
    ''' fields leave their parameter Values unset.
    ''' </summary>
    Private Shared Sub PostPropertyDamage(iCrashID As Integer, vehicleId As Integer, propertyDamage As typeVehiclePropertyDamage)
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostPropertyDamage]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            .Parameters.Add(GetInputParameter("@VehicleID", SqlDbType.Int, vehicleId))
            .Parameters.Add(GetInputParameter("@NameOfPropertyOwner", SqlDbType.VarChar, propertyDamage.NameOfPropertyOwner))
            .Parameters.Add(GetInputParameter("@DescriptionOfDamage", SqlDbType.VarChar, propertyDamage.DescriptionOfDamage))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))
        End With
        Try
            ' A new connection per entry, opened inside Try so failures carry this method's name.
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostPropertyDamage: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try
    End Sub
#End Region

#Region " Motor Vehicle "
    ''' <summary>
    ''' Posts the motor-vehicle details for a vehicle row that PostVehicle has already written, then
    ''' one row per non-Nothing trailer. Registration, carrier, power unit, insurance and hazardous
    ''' material values become DBNull when their blocks are absent.
    ''' </summary>
    Private Shared Sub PostMotorVehicle(iCrashID As Integer, vehicleId As Integer, vehicle As typeMotorVehicle)

        ''
        '' get motor vehicle registration state
        ''
        Dim motorVehicleRegistrationState As Object = DBNull.Value
        ' The nullable state is passed as is when it has a value and DBNull otherwise.
        If (vehicle.MotorVehicleRegistrationStateAndYear IsNot Nothing) AndAlso (vehicle.MotorVehicleRegistrationStateAndYear.MotorVehicleRegistrationState.HasValue) Then
            motorVehicleRegistrationState = vehicle.MotorVehicleRegistrationStateAndYear.MotorVehicleRegistrationState
        End If

        ''
        '' get carrier info
        ''
        Dim oCarrierStreetAddress As Object = DBNull.Value
        Dim oCarrierCity As Object = DBNull.Value
        Dim oCarrierState As Object = DBNull.Value
        Dim oCarrierCountry As Object = DBNull.Value
        Dim oCarrierPostalCode As Object = DBNull.Value
        Dim oCommercialOrNoncommercial As Object = DBNull.Value
        ' Carrier commercial status is numeric; the address fields are filled only when
        ' CarrierAddress exists, and the country is stored as the enum member name.
        If (vehicle.MotorCarrierIdentification IsNot Nothing) Then
            If (vehicle.MotorCarrierIdentification.CommercialOrNoncommercial.HasValue) Then
                oCommercialOrNoncommercial = CInt(vehicle.MotorCarrierIdentification.CommercialOrNoncommercial.Value)
            End If

            If (vehicle.MotorCarrierIdentification.CarrierAddress IsNot Nothing) Then
                oCarrierStreetAddress = vehicle.MotorCarrierIdentification.CarrierAddress.StreetAddressOrPostOfficeBox
                oCarrierCity = vehicle.MotorCarrierIdentification.CarrierAddress.City
                oCarrierState = vehicle.MotorCarrierIdentification.CarrierAddress.StateCode
                oCarrierPostalCode = vehicle.MotorCarrierIdentification.CarrierAddress.PostalCode
                If (vehicle.MotorCarrierIdentification.CarrierAddress.CountryName.HasValue) AndAlso (vehicle.MotorCarrierIdentification.CarrierAddress.CountryName.HasValue) Then
                    oCarrierCountry = vehicle.MotorCarrierIdentification.CarrierAddress.CountryName.Value.ToString
                End If
            End If
        End If

        ''
        '' get power unit info
        ''
        Dim oPowerUnitOwnerName As Object = DBNull.Value
        Dim oPowerUnitOwnerStreetAddress As Object = DBNull.Value
        Dim oPowerUnitOwnerCity As Object = DBNull.Value
        Dim oPowerUnitOwnerState As Object = DBNull.Value
        Dim oPowerUnitOwnerCountry As Object = DBNull.Value
        Dim oPowerUnitOwnerPostalCode As Object = DBNull.Value
        Dim oInformationSameAsCarrier As Object = DBNull.Value
        ' Power unit owner name is taken whenever PowerUnitInformation exists; the address fields
        ' need PowerUnitOwnerAddress as well.
        If (vehicle.PowerUnitInformation IsNot Nothing) Then
            oPowerUnitOwnerName = vehicle.PowerUnitInformation.PowerUnitOwnerName
            If (vehicle.PowerUnitInformation.InformationSameAsCarrier.HasValue) Then
                oInformationSameAsCarrier = vehicle.PowerUnitInformation.InformationSameAsCarrier.Value
            End If

            If (vehicle.PowerUnitInformation.PowerUnitOwnerAddress IsNot Nothing) Then
                oPowerUnitOwnerStreetAddress = vehicle.PowerUnitInformation.PowerUnitOwnerAddress.StreetAddressOrPostOfficeBox
                oPowerUnitOwnerCity = vehicle.PowerUnitInformation.PowerUnitOwnerAddress.City
                oPowerUnitOwnerState = vehicle.PowerUnitInformation.PowerUnitOwnerAddress.StateCode
                oPowerUnitOwnerPostalCode = vehicle.PowerUnitInformation.PowerUnitOwnerAddress.PostalCode
                If (vehicle.PowerUnitInformation.PowerUnitOwnerAddress.CountryName.HasValue) AndAlso (vehicle.PowerUnitInformation.PowerUnitOwnerAddress.CountryName.HasValue) Then
                    oPowerUnitOwnerCountry = vehicle.PowerUnitInformation.PowerUnitOwnerAddress.CountryName.Value.ToString
                End If
            End If
        End If

        ''
        '' get hazardous materials
        ''
        Dim oHazardousMaterialsPlacardNumber As Object = DBNull.Value
        Dim oHazardousMaterialsPlacardClassNumber As Object = DBNull.Value
        Dim oHazardousMaterialsPlacardDisplay As Object = DBNull.Value
        Dim oWereHazardousMaterialsReleased As Object = DBNull.Value
        ' Placard number and class are copied as is; the two enum conversions sit in empty Catch
        ' blocks, so a failed conversion leaves DBNull instead of stopping the post.
        If (vehicle.HazardousMaterials IsNot Nothing) Then
            oHazardousMaterialsPlacardNumber = vehicle.HazardousMaterials.HazardousMaterialsPlacardNumber
            oHazardousMaterialsPlacardClassNumber = vehicle.HazardousMaterials.HazardousMaterialsPlacardClassNumber

            If (vehicle.HazardousMaterials.HazardousMaterialsPlacardDisplay.HasValue) Then
                Try
                    oHazardousMaterialsPlacardDisplay = CInt(vehicle.HazardousMaterials.HazardousMaterialsPlacardDisplay.Value)
                Catch
                End Try
            End If

            If (vehicle.HazardousMaterials.WereHazardousMaterialsReleased.HasValue) Then
                Try
                    oWereHazardousMaterialsReleased = CInt(vehicle.HazardousMaterials.WereHazardousMaterialsReleased.Value)
                Catch
                End Try
            End If
        End If

        ''
        '' get trailer count
        ''
        Dim trailerCount As Object = DBNull.Value
        ' Counts only non-Nothing trailers, so [t, Nothing, t] gives 2. With no trailer array, or
        ' an empty one, the count stays DBNull.
        If (vehicle.TrailerInformation IsNot Nothing) AndAlso (vehicle.TrailerInformation.Length > 0) Then
            trailerCount = 0
            For Each trailer As typeMotorVehicleTrailerInformation In vehicle.TrailerInformation
                If trailer IsNot Nothing Then trailerCount += 1
            Next
        End If

        ''
        '' set up parameters
        ''
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostMotorVehicle]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            .Parameters.Add(GetInputParameter("@VehicleID", SqlDbType.Int, vehicleId))
            .Parameters.Add(GetInputParameter("@MotorVehicleRegistrationState", SqlDbType.Char, motorVehicleRegistrationState))
            .Parameters.Add(GetInputParameter("@MotorVehicleLicensePlateNumber", SqlDbType.VarChar, vehicle.MotorVehicleLicensePlateNumber))
            .Parameters.Add(GetInputParameter("@MotorVehicleRegistrationWasInvalid", SqlDbType.Bit, If(Not (vehicle.MotorVehicleRegistrationWasInvalid.HasValue), DBNull.Value, CType(vehicle.MotorVehicleRegistrationWasInvalid.Value, Boolean))))
            .Parameters.Add(GetInputParameter("@MotorVehicleRegistrationPlateWasMissing", SqlDbType.Bit, If(Not (vehicle.MotorVehicleRegistrationPlateWasMissing.HasValue), DBNull.Value, CType(vehicle.MotorVehicleRegistrationPlateWasMissing.Value, Boolean))))
            .Parameters.Add(GetInputParameter("@VehicleBodyType", SqlDbType.Int, If(Not (vehicle.VehicleBodyType.HasValue), DBNull.Value, CType(vehicle.VehicleBodyType.Value, Integer))))
            .Parameters.Add(GetInputParameter("@BusUse", SqlDbType.Int, If(Not (vehicle.BusUse.HasValue), DBNull.Value, CType(vehicle.BusUse.Value, Integer))))
            ' Insurance fields come from InsurancePolicy when present; otherwise each is DBNull.
            .Parameters.Add(GetInputParameter("@NameOfIssuingInsuranceCompany", SqlDbType.VarChar, If(vehicle.InsurancePolicy Is Nothing, DBNull.Value, vehicle.InsurancePolicy.NameOfIssuingInsuranceCompany)))
            .Parameters.Add(GetInputParameter("@InsurancePolicyNumber", SqlDbType.VarChar, If(vehicle.InsurancePolicy Is Nothing, DBNull.Value, vehicle.InsurancePolicy.PolicyNumber)))
            .Parameters.Add(GetInputParameter("@InsuranceExpirationDate", SqlDbType.Date, If(vehicle.InsurancePolicy Is Nothing, DBNull.Value, vehicle.InsurancePolicy.ExpirationDate)))
            ' Carrier identification fields come from MotorCarrierIdentification when present;
            ' otherwise each is DBNull.
            .Parameters.Add(GetInputParameter("@USDOTNumber", SqlDbType.VarChar, If(vehicle.MotorCarrierIdentification Is Nothing, DBNull.Value, vehicle.MotorCarrierIdentification.USDOTNumber)))
            .Parameters.Add(GetInputParameter("@StateIssuedIdentificationNumber", SqlDbType.VarChar, If(vehicle.MotorCarrierIdentification Is Nothing, DBNull.Value, vehicle.MotorCarrierIdentification.StateIssuedIdentificationNumber)))
            .Parameters.Add(GetInputParameter("@StateIssuingIdentificationNumber", SqlDbType.Char, If(vehicle.MotorCarrierIdentification Is Nothing, DBNull.Value, vehicle.MotorCarrierIdentification.StateIssuingIdentificationNumber)))
            .Parameters.Add(GetInputParameter("@CarrierName", SqlDbType.VarChar, If(vehicle.MotorCarrierIdentification Is Nothing, DBNull.Value, vehicle.MotorCarrierIdentification.CarrierName)))
            .Parameters.Add(GetInputParameter("@CarrierStreetAddress", SqlDbType.VarChar, oCarrierStreetAddress))
            .Parameters.Add(GetInputParameter("@CarrierCity", SqlDbType.VarChar, oCarrierCity))
            .Parameters.Add(GetInputParameter("@CarrierState", SqlDbType.Char, oCarrierState))
            .Parameters.Add(GetInputParameter("@CarrierCountry", SqlDbType.VarChar, oCarrierCountry))
            .Parameters.Add(GetInputParameter("@CarrierPostalCode", SqlDbType.VarChar, oCarrierPostalCode))
            .Parameters.Add(GetInputParameter("@CommercialOrNoncommercial", SqlDbType.Int, oCommercialOrNoncommercial))
            .Parameters.Add(GetInputParameter("@PowerUnitOwnerInformationSameAsCarrier", SqlDbType.Bit, oInformationSameAsCarrier))
            .Parameters.Add(GetInputParameter("@PowerUnitOwnerName", SqlDbType.VarChar, oPowerUnitOwnerName))
            .Parameters.Add(GetInputParameter("@PowerUnitOwnerStreetAddress", SqlDbType.VarChar, oPowerUnitOwnerStreetAddress))
            .Parameters.Add(GetInputParameter("@PowerUnitOwnerCity", SqlDbType.VarChar, oPowerUnitOwnerCity))
            .Parameters.Add(GetInputParameter("@PowerUnitOwnerState", SqlDbType.Char, oPowerUnitOwnerState))
            .Parameters.Add(GetInputParameter("@PowerUnitOwnerCountry", SqlDbType.VarChar, oPowerUnitOwnerCountry))
            .Parameters.Add(GetInputParameter("@PowerUnitOwnerPostalCode", SqlDbType.VarChar, oPowerUnitOwnerPostalCode))
            .Parameters.Add(GetInputParameter("@GrossVehicleWeightRating", SqlDbType.Int, If(Not (vehicle.GrossVehicleWeightRating.HasValue), DBNull.Value, CType(vehicle.GrossVehicleWeightRating.Value, Integer))))
            .Parameters.Add(GetInputParameter("@VehicleConfiguration", SqlDbType.Int, If(Not (vehicle.VehicleConfiguration.HasValue), DBNull.Value, CType(vehicle.VehicleConfiguration.Value, Integer))))
            .Parameters.Add(GetInputParameter("@CargoBodyType", SqlDbType.Int, If(Not (vehicle.CargoBodyType.HasValue), DBNull.Value, CType(vehicle.CargoBodyType.Value, Integer))))
            .Parameters.Add(GetInputParameter("@HazardousMaterialsPlacardDisplay", SqlDbType.Int, oHazardousMaterialsPlacardDisplay))
            .Parameters.Add(GetInputParameter("@HazardousMaterialsPlacardNumber", SqlDbType.VarChar, oHazardousMaterialsPlacardNumber))
            .Parameters.Add(GetInputParameter("@HazardousMaterialsPlacardClassNumber", SqlDbType.Char, oHazardousMaterialsPlacardClassNumber))
            .Parameters.Add(GetInputParameter("@WereHazardousMaterialsReleased", SqlDbType.Int, oWereHazardousMaterialsReleased))
            ' The trailer count is sent as @MaxTrailerID; it matches the highest trailer ID
            ' assigned below.
            .Parameters.Add(GetInputParameter("@MaxTrailerID", SqlDbType.Int, trailerCount))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))
        End With

        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostMotorVehicle: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try

        ''
        '' post trailer information
        ''
        If (vehicle.TrailerInformation IsNot Nothing) AndAlso (vehicle.TrailerInformation.Length > 0) Then
            ' Trailer IDs start at 1 and advance only for non-Nothing entries, so [t, Nothing, t]
            ' posts IDs 1 and 2, consistent with the count sent above.
            Dim trailerID As Integer = 0
            For Each trailer As typeMotorVehicleTrailerInformation In vehicle.TrailerInformation
                If trailer IsNot Nothing Then
                    trailerID += 1
                    PostTrailer(iCrashID, vehicleId, trailerID, trailer)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Posts one trailer for a vehicle using the trailer ID assigned by PostMotorVehicle. Absent
    ''' address parts stay Nothing here rather than DBNull, so their parameter Values are left unset
    ''' instead of being sent as SQL NULL.
    ''' </summary>
    Private Shared Sub PostTrailer(iCrashID As Integer, vehicleId As Integer, trailerId As Integer, trailer As typeMotorVehicleTrailerInformation)

        ''
        '' get trailer owner address bits
        ''
        Dim trailerOwnerStreetAddress As String = Nothing
        Dim trailerOwnerCity As String = Nothing
        Dim trailerOwnerState As String = Nothing
        Dim trailerOwnerCountry As String = Nothing
        Dim trailerOwnerPostalCode As String = Nothing
        If (trailer.TrailerOwnerAddress IsNot Nothing) Then
            If (trailer.TrailerOwnerAddress.StreetAddressOrPostOfficeBox IsNot Nothing) Then trailerOwnerStreetAddress = trailer.TrailerOwnerAddress.StreetAddressOrPostOfficeBox
            If (trailer.TrailerOwnerAddress.City IsNot Nothing) Then trailerOwnerCity = trailer.TrailerOwnerAddress.City
            ' The state code enum is converted with CStr before being sent as VarChar.
            If (trailer.TrailerOwnerAddress.StateCode.HasValue) Then trailerOwnerState = CStr(trailer.TrailerOwnerAddress.StateCode.Value)
            ' The country is stored as the enum member's name text.
            If ((trailer.TrailerOwnerAddress.CountryName.HasValue) AndAlso (trailer.TrailerOwnerAddress.CountryName.HasValue)) Then trailerOwnerCountry = trailer.TrailerOwnerAddress.CountryName.Value.ToString
            If (trailer.TrailerOwnerAddress.PostalCode IsNot Nothing) Then trailerOwnerPostalCode = trailer.TrailerOwnerAddress.PostalCode
        End If

        ''
        '' set up parameters
        ''
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostTrailer]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            .Parameters.Add(GetInputParameter("@VehicleID", SqlDbType.Int, vehicleId))
            .Parameters.Add(GetInputParameter("@TrailerID", SqlDbType.Int, trailerId))
            .Parameters.Add(GetInputParameter("@InformationSameAsCarrier", SqlDbType.Bit, If(Not (trailer.InformationSameAsCarrier.HasValue), DBNull.Value, CType(trailer.InformationSameAsCarrier.Value, Boolean))))
            .Parameters.Add(GetInputParameter("@InformationSameAsPowerUnit", SqlDbType.Bit, If(Not (trailer.InformationSameAsPowerUnit.HasValue), DBNull.Value, CType(trailer.InformationSameAsPowerUnit.Value, Boolean))))
            .Parameters.Add(GetInputParameter("@InformationSameAsOtherTrailer", SqlDbType.Bit, If(Not (trailer.InformationSameAsOtherTrailer.HasValue), DBNull.Value, CType(trailer.InformationSameAsOtherTrailer.Value, Boolean))))
            .Parameters.Add(GetInputParameter("@TrailerOwnerName", SqlDbType.VarChar, trailer.TrailerOwnerName))
            .Parameters.Add(GetInputParameter("@TrailerOwnerStreetAddress", SqlDbType.VarChar, trailerOwnerStreetAddress))
            .Parameters.Add(GetInputParameter("@TrailerOwnerCity", SqlDbType.VarChar, trailerOwnerCity))
            .Parameters.Add(GetInputParameter("@TrailerOwnerState", SqlDbType.VarChar, trailerOwnerState))
            .Parameters.Add(GetInputParameter("@TrailerOwnerCountry", SqlDbType.VarChar, trailerOwnerCountry))
            .Parameters.Add(GetInputParameter("@TrailerOwnerPostalCode", SqlDbType.VarChar, trailerOwnerPostalCode))
            .Parameters.Add(GetInputParameter("@TrailerLicensePlateNumber", SqlDbType.VarChar, trailer.TrailerLicensePlateNumber))
            ' The plate state is converted to String when present and sent as DBNull otherwise.
            .Parameters.Add(GetInputParameter("@TrailerLicensePlateIssuingStateCode", SqlDbType.Char, If(trailer.TrailerLicensePlateIssuingStateCode.HasValue, CType(trailer.TrailerLicensePlateIssuingStateCode.Value, String), DBNull.Value)))
            .Parameters.Add(GetInputParameter("@TrailerLicensePlateWasExpired", SqlDbType.Bit, If(Not (trailer.TrailerLicensePlateWasExpired.HasValue), DBNull.Value, CType(trailer.TrailerLicensePlateWasExpired.Value, Boolean))))
            .Parameters.Add(GetInputParameter("@TrailerLicensePlateWasMissing", SqlDbType.Bit, If(Not (trailer.TrailerLicensePlateWasMissing.HasValue), DBNull.Value, CType(trailer.TrailerLicensePlateWasMissing.Value, Boolean))))
            .Parameters.Add(GetInputParameter("@TrailerVehicleIdentificationNumber", SqlDbType.VarChar, trailer.TrailerVehicleIdentificationNumber))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))

        End With
        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            ' No return value is read; the trailer ID was fixed by the caller.
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostTrailer: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try

    End Sub
#End Region

#Region " Person "
    ''' <summary>
    ''' Posts a person row and then the person's violation statute and endorsement rows. The person
    ''' ID is PersonID converted with CInt and is returned for the follow-up motorist, nonmotorist
    ''' or witness call. crashDate is used only to compute an age when none is supplied.
    ''' </summary>
    Private Shared Function PostPerson(iCrashID As Integer, person As typePerson, crashDate As Date?) As Integer

        ''
        '' get person id
        ''
        Dim iPersonId As Integer = CInt(person.PersonID)

        ''
        '' get date of birth info
        ''
        Dim oBirthDate As Object = DBNull.Value
        ' Birth date and its unknown flag are copied from nullable values or set to DBNull.
        Dim oBirthDateIsUnknown As Object = DBNull.Value
        Dim oAge As Object = DBNull.Value
        If (person.DateOfBirth IsNot Nothing) Then
            oBirthDate = If(person.DateOfBirth.BirthDate.HasValue, person.DateOfBirth.BirthDate.Value, DBNull.Value)
            oBirthDateIsUnknown = If(person.DateOfBirth.BirthDateIsUnknown.HasValue, person.DateOfBirth.BirthDateIsUnknown.Value, DBNull.Value)
            ' A supplied Age text takes precedence and is converted with CInt; otherwise an age is
            ' computed only when both a crash date and a birth date exist.
            If (person.DateOfBirth.Age IsNot Nothing) AndAlso (Not (String.IsNullOrEmpty(person.DateOfBirth.Age))) Then
                oAge = CInt(person.DateOfBirth.Age)
            ElseIf (crashDate.HasValue) AndAlso (TypeOf oBirthDate Is Date) Then
                Dim dCrashDate As Date = crashDate.Value
                Dim dBirthDate As Date = CType(oBirthDate, Date)
                ' Subtracts years and then corrects for a birthday not yet reached: a crash in
                ' March 2020 and a birth in June 1990 give 30 first, and because the birth date
                ' falls after the crash date moved back 30 years, the result becomes 29.
                oAge = dCrashDate.Year - dBirthDate.Year
                If dBirthDate > dCrashDate.AddYears(-oAge) Then
                    oAge -= 1
                End If
            End If
        End If

        ''
        '' get condition of person
        ''
        Dim oConditionOfPersonA As Object = DBNull.Value
        ' Only the first two conditions are sent; later entries are ignored.
        Dim oConditionOfPersonB As Object = DBNull.Value
        If (person.ConditionOfPersonAtTimeOfCrash IsNot Nothing) Then
            If (person.ConditionOfPersonAtTimeOfCrash.Length > 0) Then
                oConditionOfPersonA = person.ConditionOfPersonAtTimeOfCrash(0)
            End If

            If (person.ConditionOfPersonAtTimeOfCrash.Length > 1) Then
                oConditionOfPersonB = person.ConditionOfPersonAtTimeOfCrash(1)
            End If
        End If

        ''
        '' get violation statutes
        ''
        Dim sViolationCodes As String = String.Empty
        ' Builds a quoted, comma-separated list with embedded quotes doubled and spaces trimmed,
        ' so ["A1", "B'2 "] gives "'A1','B''2'". Empty or Nothing entries are skipped, and the
        ' list is "" when there are none.
        If (person.ViolationStatutes IsNot Nothing) AndAlso (person.ViolationStatutes.Length > 0) Then
            For Each violationStatute As String In person.ViolationStatutes
                If Not String.IsNullOrEmpty(violationStatute) Then
                    If (sViolationCodes.Length > 0) Then sViolationCodes += ","
                    sViolationCodes += "'" & violationStatute.Replace("'", "''").Trim & "'"
                End If
            Next
        End If

        ''
        '' get endorsements
        ''
        Dim sEndorsements As String = String.Empty
        ' Builds a quoted list of endorsement names, as text from the enum's ToString.
        If ((person.DriversLicense IsNot Nothing) AndAlso (person.DriversLicense.DriverLicenseNumberClassAndEndorsements IsNot Nothing) AndAlso (person.DriversLicense.DriverLicenseNumberClassAndEndorsements.Endorsements IsNot Nothing) AndAlso (person.DriversLicense.DriverLicenseNumberClassAndEndorsements.Endorsements.Length > 0)) Then
            For Each oEndorsement As Nullable(Of typePersonDriversLicenseDriverLicenseNumberClassAndEndorsementsEndorsements) In person.DriversLicense.DriverLicenseNumberClassAndEndorsements.Endorsements
                If (oEndorsement.HasValue) Then
                    Dim sEndorsement As String = oEndorsement.ToString
                    ' A value with no named enum member renders as its number, so this excludes 0
                    ' along with empty text.
                    If ((sEndorsement.Length > 0) And (Not (sEndorsement.Equals("0")))) Then
                        If (sEndorsements.Length > 0) Then sEndorsements += ","
                        sEndorsements += "'" & sEndorsement & "'"
                    End If
                End If
            Next
        End If

        ''
        '' get address info
        ''
        Dim oStreetAddress As Object = DBNull.Value
        Dim oCity As Object = DBNull.Value
        Dim oState As Object = DBNull.Value
        Dim oCountry As Object = DBNull.Value
        Dim oPostalCode As Object = DBNull.Value
        ' Street, city, state and postal code are copied as is; the country is stored as the enum
        ' member name.
        If (person.AddressOfPerson IsNot Nothing) Then
            oStreetAddress = person.AddressOfPerson.StreetAddressOrPostOfficeBox
            oCity = person.AddressOfPerson.City
            oState = person.AddressOfPerson.StateCode
            oPostalCode = person.AddressOfPerson.PostalCode
            If (person.AddressOfPerson.CountryName.HasValue) AndAlso (person.AddressOfPerson.CountryName.HasValue) Then
                oCountry = person.AddressOfPerson.CountryName.Value.ToString
            End If
        End If

        ''
        '' get driver license and authorization info
        ''
        Dim oDriverLicenseJurisdiction As Object = DBNull.Value
        Dim oDriversLicenseIssuedBy As Object = DBNull.Value
        Dim oDriversLicenseNumber As Object = DBNull.Value
        Dim oDriversLicenseClass As Object = DBNull.Value
        Dim oCommercialDriverLicense As Object = DBNull.Value
        If (person.DriversLicense IsNot Nothing) Then
            oDriversLicenseIssuedBy = person.DriversLicense.DriversLicenseIssuedBy
            ' Jurisdiction and class are numeric enum values or DBNull.
            oDriverLicenseJurisdiction = If(person.DriversLicense.DriverLicenseJurisdiction.HasValue, CInt(person.DriversLicense.DriverLicenseJurisdiction.Value), DBNull.Value)
            If (person.DriversLicense.DriverLicenseNumberClassAndEndorsements IsNot Nothing) Then
                oDriversLicenseNumber = person.DriversLicense.DriverLicenseNumberClassAndEndorsements.LicenseNumber
                oDriversLicenseClass = If(person.DriversLicense.DriverLicenseNumberClassAndEndorsements.Class.HasValue, CInt(person.DriversLicense.DriverLicenseNumberClassAndEndorsements.Class.Value), DBNull.Value)
                If (person.DriversLicense.DriverLicenseNumberClassAndEndorsements.CommercialDriverLicense.HasValue) Then
                    ' Removes "Item" from the member name and converts the rest, so a member named
                    ' Item1 gives 1; CInt needs the remainder to be numeric.
                    oCommercialDriverLicense = CInt(person.DriversLicense.DriverLicenseNumberClassAndEndorsements.CommercialDriverLicense.Value.ToString.Replace("Item", ""))
                End If
            End If
        End If

        ''
        '' get alcohol and drug test status
        ''
        Dim oAlcoholTestStatus As Object = DBNull.Value
        Dim oAlcoholTestType As Object = DBNull.Value
        ' Alcohol test status and type are numeric enum values or DBNull, filled only when
        ' AlcoholTest exists.
        If (person.AlcoholTest IsNot Nothing) Then
            oAlcoholTestStatus = If(person.AlcoholTest.TestStatus.HasValue, CInt(person.AlcoholTest.TestStatus.Value), DBNull.Value)
            oAlcoholTestType = If(person.AlcoholTest.TypeOfTest.HasValue, CInt(person.AlcoholTest.TypeOfTest.Value), DBNull.Value)
        End If

        Dim oDrugTestStatus As Object = DBNull.Value
        Dim oDrugTestType As Object = DBNull.Value
        ' Drug test status and type follow the same pattern as the alcohol test.
        If (person.DrugTest IsNot Nothing) Then
            oDrugTestStatus = If(person.DrugTest.TestStatus.HasValue, CInt(person.DrugTest.TestStatus.Value), DBNull.Value)
            oDrugTestType = If(person.DrugTest.TypeOfTest.HasValue, CInt(person.DrugTest.TypeOfTest.Value), DBNull.Value)
        End If

        ''
        '' get transported to source
        ''
        Dim oTransportedToFirstMedicalFacilityBy As Object = DBNull.Value
        Dim oEMSCompanyName As Object = DBNull.Value
        Dim oEMSResponseRunNumber As Object = DBNull.Value
        Dim oNameOfIntendedReceivingFacility As Object = DBNull.Value
        ' Transport source is numeric; EMS company, run number and receiving facility are copied
        ' as is when the block exists.
        If (person.TransportedToFirstMedicalFacilityBy IsNot Nothing) Then
            oTransportedToFirstMedicalFacilityBy = If(person.TransportedToFirstMedicalFacilityBy.TransportSource.HasValue, CInt(person.TransportedToFirstMedicalFacilityBy.TransportSource.Value), DBNull.Value)
            oEMSCompanyName = person.TransportedToFirstMedicalFacilityBy.EMSCompanyName
            oEMSResponseRunNumber = person.TransportedToFirstMedicalFacilityBy.EMSResponseRunNumber
            oNameOfIntendedReceivingFacility = person.TransportedToFirstMedicalFacilityBy.NameOfIntendedReceivingFacility
        End If

        ''
        '' get actionTakenByOffer
        ''
        Dim OActionTakenByOfficer As Object = DBNull.Value
        ' Officer action is numeric, or DBNull when absent.
        If person.ActionTakenByOfficer.HasValue Then
            OActionTakenByOfficer = CInt(person.ActionTakenByOfficer.Value)
        End If

        ''
        '' set up parameters
        ''
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostPerson]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            .Parameters.Add(GetInputParameter("@PersonID", SqlDbType.Int, iPersonId))
            .Parameters.Add(GetInputParameter("@NameOfPerson", SqlDbType.VarChar, person.NameOfPerson))
            .Parameters.Add(GetInputParameter("@BirthDate", SqlDbType.Date, oBirthDate))
            .Parameters.Add(GetInputParameter("@BirthDateIsUnknown", SqlDbType.Bit, oBirthDateIsUnknown))
            .Parameters.Add(GetInputParameter("@Age", SqlDbType.Int, oAge))
            ' Gender and PersonType are converted without a HasValue check, unlike the optional
            ' enums elsewhere in this method.
            .Parameters.Add(GetInputParameter("@Gender", SqlDbType.Int, CInt(person.Gender)))
            .Parameters.Add(GetInputParameter("@PersonType", SqlDbType.Int, CInt(person.PersonType)))
            .Parameters.Add(GetInputParameter("@StreetAddress", SqlDbType.VarChar, oStreetAddress))
            .Parameters.Add(GetInputParameter("@City", SqlDbType.VarChar, oCity))
            .Parameters.Add(GetInputParameter("@State", SqlDbType.Char, oState))
            .Parameters.Add(GetInputParameter("@Country", SqlDbType.VarChar, oCountry))
            .Parameters.Add(GetInputParameter("@PostalCode", SqlDbType.VarChar, oPostalCode))
            .Parameters.Add(GetInputParameter("@EmailAddress", SqlDbType.VarChar, person.ElectronicMailAddress))
            .Parameters.Add(GetInputParameter("@Phone", SqlDbType.VarChar, person.Telephone))
            ' InjuryStatus is passed as the nullable value itself when present and DBNull
            ' otherwise.
            .Parameters.Add(GetInputParameter("@InjuryStatus", SqlDbType.Char, If(Not (person.InjuryStatus.HasValue), DBNull.Value, person.InjuryStatus)))
            .Parameters.Add(GetInputParameter("@DriverLicenseJurisdiction", SqlDbType.Int, oDriverLicenseJurisdiction))
            .Parameters.Add(GetInputParameter("@DriversLicenseIssuedBy", SqlDbType.VarChar, oDriversLicenseIssuedBy))
            .Parameters.Add(GetInputParameter("@DriversLicenseNumber", SqlDbType.VarChar, oDriversLicenseNumber))
            .Parameters.Add(GetInputParameter("@DriversLicenseClass", SqlDbType.Int, oDriversLicenseClass))
            .Parameters.Add(GetInputParameter("@CommercialDriverLicense", SqlDbType.Int, oCommercialDriverLicense))
            .Parameters.Add(GetInputParameter("@ConditionCode1", SqlDbType.Int, oConditionOfPersonA))
            .Parameters.Add(GetInputParameter("@ConditionCode2", SqlDbType.Int, oConditionOfPersonB))
            .Parameters.Add(GetInputParameter("@AlcoholTestStatus", SqlDbType.Int, oAlcoholTestStatus))
            .Parameters.Add(GetInputParameter("@AlcoholTestType", SqlDbType.Int, oAlcoholTestType))
            .Parameters.Add(GetInputParameter("@DrugTestStatus", SqlDbType.Int, oDrugTestStatus))
            .Parameters.Add(GetInputParameter("@DrugTestType", SqlDbType.Int, oDrugTestType))
            .Parameters.Add(GetInputParameter("@TransportedToFirstMedicalFacilityBy", SqlDbType.Int, oTransportedToFirstMedicalFacilityBy))
            .Parameters.Add(GetInputParameter("@EMSCompanyName", SqlDbType.VarChar, oEMSCompanyName))
            .Parameters.Add(GetInputParameter("@EMSResponseRunNumber", SqlDbType.VarChar, oEMSResponseRunNumber))
            .Parameters.Add(GetInputParameter("@NameOfIntendedReceivingFacility", SqlDbType.VarChar, oNameOfIntendedReceivingFacility))
            ' The quoted lists built above are sent here; the individual rows posted below use the
            ' raw strings instead.
            .Parameters.Add(GetInputParameter("@ViolationCodes", SqlDbType.VarChar, sViolationCodes))
            .Parameters.Add(GetInputParameter("@Endorsements", SqlDbType.VarChar, sEndorsements))
            .Parameters.Add(GetInputParameter("@ActionTakenByOfficer", SqlDbType.Int, OActionTakenByOfficer))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))
        End With

        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostPerson: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try

        ''
        '' insert violation statutes
        ''
        If (person.ViolationStatutes IsNot Nothing) AndAlso (person.ViolationStatutes.Length > 0) Then
            ' Each non-empty statute becomes its own row, passed untrimmed and without quote
            ' doubling, unlike the combined list sent above.
            For Each violationStatute As String In person.ViolationStatutes
                If Not String.IsNullOrEmpty(violationStatute) Then PostViolationStatute(iCrashID, iPersonId, violationStatute)
            Next
        End If

        ''
        '' insert endorsements
        ''
        If ((person.DriversLicense IsNot Nothing) AndAlso (person.DriversLicense.DriverLicenseNumberClassAndEndorsements IsNot Nothing) AndAlso (person.DriversLicense.DriverLicenseNumberClassAndEndorsements.Endorsements IsNot Nothing) AndAlso (person.DriversLicense.DriverLicenseNumberClassAndEndorsements.Endorsements.Length > 0)) Then
            ' The same filter as the combined list: values with a name other than empty or "0" get
            ' an endorsement row holding that name.
            For Each oEndorsement As Nullable(Of typePersonDriversLicenseDriverLicenseNumberClassAndEndorsementsEndorsements) In person.DriversLicense.DriverLicenseNumberClassAndEndorsements.Endorsements
                If (oEndorsement.HasValue) Then
                    Dim sEndorsement As String = oEndorsement.ToString
                    If ((sEndorsement.Length > 0) And (Not (sEndorsement.Equals("0")))) Then PostEndorsement(iCrashID, iPersonId, sEndorsement)
                End If
            Next
        End If

        Return iPersonId
    End Function

    ''' <summary>
    ''' Posts one violation code for a person in a crash with the fixed audit name; nothing is read
    ''' back.
    ''' </summary>
    Private Shared Sub PostViolationStatute(iCrashID As Integer, personId As Integer, violationCode As String)
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostViolationStatute]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            .Parameters.Add(GetInputParameter("@PersonID", SqlDbType.Int, personId))
            .Parameters.Add(GetInputParameter("@ViolationCode", SqlDbType.VarChar, violationCode))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))
        End With
        Try
            ' A new connection per statute, opened inside Try so failures carry this method's
            ' name.
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostViolationStatute: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Posts one endorsement name for a person in a crash with the fixed audit name; nothing is
    ''' read back.
    ''' </summary>
    Private Shared Sub PostEndorsement(iCrashID As Integer, personId As Integer, endorsement As String)
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostEndorsement]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            .Parameters.Add(GetInputParameter("@PersonID", SqlDbType.Int, personId))
            .Parameters.Add(GetInputParameter("@Endorsement", SqlDbType.VarChar, endorsement))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))
        End With
        Try
            ' A new connection per endorsement, opened inside Try so failures carry this method's
            ' name.
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostEndorsement: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try
    End Sub
#End Region

#Region " Motorist "
    ''' <summary>
    ''' Links an already-posted person to a vehicle through PostMotorist and records seating,
    ''' restraint, airbag, ejection, speeding, driver action and distraction values. The vehicle ID
    ''' is MotorVehicleUnitNumberOfPerson converted with CInt, so it must be numeric and should
    ''' match a unit number posted by PostVehicle.
    ''' </summary>
    Private Shared Sub PostMotorist(iCrashID As Integer, personId As Integer, motorist As typeMotorist)

        ''
        '' get motor vehicle unit number
        ''
        Dim iVehicleId As Integer = CInt(motorist.MotorVehicleUnitNumberOfPerson)

        ''
        '' get seating position
        ''
        Dim oNonBusUseSeatingPosition As Object = DBNull.Value
        Dim oBusSeatingPosition As Object = DBNull.Value
        ' SeatingPosition.Item holds either the non-bus enum, sent as its number in
        ' @SeatingPosition, or a string, sent in @BusSeatingPosition. Any other type leaves both
        ' as DBNull.
        If (motorist.SeatingPosition IsNot Nothing) Then
            If TypeOf motorist.SeatingPosition.Item Is typeMotoristSeatingPositionNonBusSeatingPosition Then
                oNonBusUseSeatingPosition = CInt(motorist.SeatingPosition.Item)
            ElseIf (TypeOf motorist.SeatingPosition.Item Is String) Then
                oBusSeatingPosition = CStr(motorist.SeatingPosition.Item)
            End If
        End If

        ''
        '' get driver actions
        ''
        Dim oDriverActions1 As Object = DBNull.Value
        Dim oDriverActions2 As Object = DBNull.Value
        Dim oDriverActions3 As Object = DBNull.Value
        Dim oDriverActions4 As Object = DBNull.Value
        ' Up to four driver actions are sent, each position checked independently; later entries
        ' are ignored.
        If (motorist.DriverActions IsNot Nothing) Then
            If (motorist.DriverActions.Length > 0) AndAlso (motorist.DriverActions(0).HasValue) Then
                oDriverActions1 = CInt(motorist.DriverActions(0).Value)
            End If

            If (motorist.DriverActions.Length > 1) AndAlso (motorist.DriverActions(1).HasValue) Then
                oDriverActions2 = CInt(motorist.DriverActions(1).Value)
            End If

            If (motorist.DriverActions.Length > 2) AndAlso (motorist.DriverActions(2).HasValue) Then
                oDriverActions3 = CInt(motorist.DriverActions(2).Value)
            End If

            If (motorist.DriverActions.Length > 3) AndAlso (motorist.DriverActions(3).HasValue) Then
                oDriverActions4 = CInt(motorist.DriverActions(3).Value)
            End If
        End If

        ''
        '' get restraint system info
        ''
        Dim oRestraintSystem As Object = DBNull.Value
        Dim oHelmetUse As Object = DBNull.Value
        ' Restraint system and helmet use are numeric enum values or DBNull, filled only when
        ' RestraintSystems exists.
        If (motorist.RestraintSystems IsNot Nothing) Then
            oRestraintSystem = If(motorist.RestraintSystems.RestraintSystem.HasValue, CInt(motorist.RestraintSystems.RestraintSystem.Value), DBNull.Value)
            oHelmetUse = If(motorist.RestraintSystems.HelmetUse.HasValue, CInt(motorist.RestraintSystems.HelmetUse.Value), DBNull.Value)
        End If

        ''
        '' get speeding related code
        ''
        Dim oSpeedingRelated As Object = DBNull.Value
        ' Speeding status is numeric, or DBNull when absent.
        If motorist.SpeedingRelated.HasValue Then
            oSpeedingRelated = CInt(motorist.SpeedingRelated.Value)
        End If

        ''
        '' get driver distracted by
        ''
        Dim oDriverDistractedBy As Object = DBNull.Value
        ' Distraction source is numeric, or DBNull when absent.
        If motorist.DriverDistractedBy.HasValue Then
            oDriverDistractedBy = CInt(motorist.DriverDistractedBy.Value)
        End If

        ''
        '' set up parameters
        ''
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60
            .CommandText = "[PostMotorist]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            .Parameters.Add(GetInputParameter("@VehicleID", SqlDbType.Int, iVehicleId))
            .Parameters.Add(GetInputParameter("@PersonID", SqlDbType.Int, personId))
            .Parameters.Add(GetInputParameter("@SeatingPosition", SqlDbType.Int, oNonBusUseSeatingPosition))
            .Parameters.Add(GetInputParameter("@BusSeatingPosition", SqlDbType.VarChar, oBusSeatingPosition))
            .Parameters.Add(GetInputParameter("@RestraintSystem", SqlDbType.Int, oRestraintSystem))
            .Parameters.Add(GetInputParameter("@HelmetUse", SqlDbType.Int, oHelmetUse))
            ' Airbag deployment and ejection status are converted directly, with no DBNull
            ' fallback.
            .Parameters.Add(GetInputParameter("@AirbagDeployment", SqlDbType.Int, CType(motorist.AirBagDeployment, Integer)))
            .Parameters.Add(GetInputParameter("@EjectionStatus", SqlDbType.Int, CInt(motorist.EjectionStatus)))
            .Parameters.Add(GetInputParameter("@SpeedingRelated", SqlDbType.Int, oSpeedingRelated))
            .Parameters.Add(GetInputParameter("@DriverActions1", SqlDbType.Int, oDriverActions1))
            .Parameters.Add(GetInputParameter("@DriverActions2", SqlDbType.Int, oDriverActions2))
            .Parameters.Add(GetInputParameter("@DriverActions3", SqlDbType.Int, oDriverActions3))
            .Parameters.Add(GetInputParameter("@DriverActions4", SqlDbType.Int, oDriverActions4))
            .Parameters.Add(GetInputParameter("@DriverDistractedBy", SqlDbType.Int, oDriverDistractedBy))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))
        End With
        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            ' No return value is read; success is the absence of an exception.
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostMotorist: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try
    End Sub

#End Region

#Region " Nonmotorsit "
    ''' <summary>
    ''' Posts the nonmotorist details for an already-posted person, including links to a striking
    ''' motor vehicle and a bicycle by unit number. LocationOfNonmotorist and
    ''' NonMotoristActionOrCircumstancePriorToCrash are read without Nothing checks, so both must be
    ''' present.
    ''' </summary>
    Private Shared Sub PostNonMotorist(iCrashID As Integer, personId As Integer, nonmotorist As typeNonmotorist)

        ''
        '' get nonmotorist actions/circumstances at time of crash
        ''
        Dim oNonMotoristActionsOrCircumstancesAtTimeofCrash1 As Object = DBNull.Value
        Dim oNonMotoristActionsOrCircumstancesAtTimeofCrash2 As Object = DBNull.Value
        ' Up to two actions or circumstances are sent, each position checked independently.
        If (nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash IsNot Nothing) Then
            If (nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash.Length > 0) AndAlso (nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash(0).HasValue) Then
                oNonMotoristActionsOrCircumstancesAtTimeofCrash1 = CInt(nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash(0).Value)
            End If

            If (nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash.Length > 1) AndAlso (nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash(1).HasValue) Then
                oNonMotoristActionsOrCircumstancesAtTimeofCrash2 = CInt(nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash(1).Value)
            End If
        End If

        ''
        '' get safety equipment 
        ''
        Dim oSafetyEquipment1 As Object = DBNull.Value
        Dim oSafetyEquipment2 As Object = DBNull.Value
        ' Up to two safety equipment values are sent, each position checked independently.
        If (nonmotorist.NonMotoristSafetyEquipment IsNot Nothing) Then
            If (nonmotorist.NonMotoristSafetyEquipment.Length > 0) AndAlso (nonmotorist.NonMotoristSafetyEquipment(0).HasValue) Then
                oSafetyEquipment1 = CInt(nonmotorist.NonMotoristSafetyEquipment(0).Value)
            End If

            If (nonmotorist.NonMotoristSafetyEquipment.Length > 1) AndAlso (nonmotorist.NonMotoristSafetyEquipment(1).HasValue) Then
                oSafetyEquipment2 = CInt(nonmotorist.NonMotoristSafetyEquipment(1).Value)
            End If
        End If

        ''
        '' get striking motor vehicle id
        ''
        Dim oStrikingMotorVehicleID As Object = DBNull.Value
        ' IsNumeric guards the conversion, so "3" gives 3 while "A" or Nothing gives DBNull; the
        ' same holds for BicycleID below.
        If (nonmotorist.StrikingMotorVehicleID IsNot Nothing) AndAlso (IsNumeric(nonmotorist.StrikingMotorVehicleID)) Then
            oStrikingMotorVehicleID = CInt(nonmotorist.StrikingMotorVehicleID)
        End If

        ''
        '' get bicycle id
        ''
        Dim oBicycleID As Object = DBNull.Value
        If (nonmotorist.BicycleID IsNot Nothing) AndAlso (IsNumeric(nonmotorist.BicycleID)) Then
            oBicycleID = CInt(nonmotorist.BicycleID)
        End If

        ''
        '' get direction nonmotorist is traveling
        ''
        Dim oDirectionWhichNonmotoristWasTraveling As Object = DBNull.Value
        Dim oDirectionIsUnknown As Object = DBNull.Value
        If (nonmotorist.DirectionWhichNonmotoristWasTraveling IsNot Nothing) Then
            If (nonmotorist.DirectionWhichNonmotoristWasTraveling.LogDirection.HasValue) Then
                ' ToString on the nullable yields the enum member name, so unlike PostVehicle
                ' there is no letter mapping here; the name is sent in a Char parameter.
                oDirectionWhichNonmotoristWasTraveling = nonmotorist.DirectionWhichNonmotoristWasTraveling.LogDirection.ToString
            End If

            If (nonmotorist.DirectionWhichNonmotoristWasTraveling.DirectionIsUnknown.HasValue) Then
                oDirectionIsUnknown = nonmotorist.DirectionWhichNonmotoristWasTraveling.DirectionIsUnknown.Value
            End If
        End If

        ''
        '' set up parameters
        ''
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostNonMotorist]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            .Parameters.Add(GetInputParameter("@PersonID", SqlDbType.Int, personId))
            .Parameters.Add(GetInputParameter("@DescriptionOfLocation", SqlDbType.VarChar, nonmotorist.LocationOfNonmotorist.DescriptionOfLocation))
            .Parameters.Add(GetInputParameter("@NotInRoadway", SqlDbType.Bit, If(Not (nonmotorist.LocationOfNonmotorist.NonmotoristWasNotInRoadway.HasValue), DBNull.Value, CType(nonmotorist.LocationOfNonmotorist.NonmotoristWasNotInRoadway.Value, Boolean))))
            .Parameters.Add(GetInputParameter("@DirectionWhichNonmotoristWasTraveling", SqlDbType.Char, oDirectionWhichNonmotoristWasTraveling))
            .Parameters.Add(GetInputParameter("@DirectionIsUnknown", SqlDbType.Bit, oDirectionIsUnknown))
            .Parameters.Add(GetInputParameter("@ActionOrCircumstancePriorToCrash", SqlDbType.Int, If(Not (nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance.HasValue), DBNull.Value, CType(nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance.Value, Integer))))
            .Parameters.Add(GetInputParameter("@ToOrFromSchool", SqlDbType.Int, If(Not (nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ToOrFromSchool.HasValue), DBNull.Value, CType(nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ToOrFromSchool.Value, Integer))))
            .Parameters.Add(GetInputParameter("@ActionsOrCircumstancesAtTimeofCrash1", SqlDbType.Int, oNonMotoristActionsOrCircumstancesAtTimeofCrash1))
            .Parameters.Add(GetInputParameter("@ActionsOrCircumstancesAtTimeofCrash2", SqlDbType.Int, oNonMotoristActionsOrCircumstancesAtTimeofCrash2))
            ' Location at time of crash and distraction source are converted directly, with no
            ' DBNull fallback.
            .Parameters.Add(GetInputParameter("@LocationAtTimeOfCrash", SqlDbType.Int, CInt(nonmotorist.NonMotoristLocationAtTimeOfCrash)))
            .Parameters.Add(GetInputParameter("@SafetyEquipment1", SqlDbType.Int, oSafetyEquipment1))
            .Parameters.Add(GetInputParameter("@SafetyEquipment2", SqlDbType.Int, oSafetyEquipment2))
            .Parameters.Add(GetInputParameter("@DistractedBy", SqlDbType.Int, CInt(nonmotorist.NonmotoristDistractedBy)))
            .Parameters.Add(GetInputParameter("@StrikingMotorVehicleID", SqlDbType.Int, oStrikingMotorVehicleID))
            .Parameters.Add(GetInputParameter("@BicycleID", SqlDbType.Int, oBicycleID))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))
        End With
        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            ' No return value is read; success is the absence of an exception.
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostNonMotorist: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try
    End Sub
#End Region

#Region " Witness "
    ''' <summary>
    ''' Posts witness details for an already-posted person: up to four statement sources, three
    ''' observation verifications and two statement types. Each is mapped to its number by the
    ''' helpers below, and missing or unmapped values become DBNull.
    ''' </summary>
    Private Shared Sub PostWitness(iCrashID As Integer, personId As Integer, witness As typeWitness)

        ''
        '' get witness statement source
        ''
        Dim oWitnessStatementSource1 As Object = DBNull.Value
        Dim oWitnessStatementSource2 As Object = DBNull.Value
        Dim oWitnessStatementSource3 As Object = DBNull.Value
        Dim oWitnessStatementSource4 As Object = DBNull.Value
        If (witness.WitnessStatementSource IsNot Nothing) Then
            If (witness.WitnessStatementSource.Length > 0) Then
                ' Positions are filled in array order; entries beyond the fourth are ignored.
                oWitnessStatementSource1 = GetWitnessStatementSource(witness.WitnessStatementSource(0))
            End If

            If (witness.WitnessStatementSource.Length > 1) Then
                oWitnessStatementSource2 = GetWitnessStatementSource(witness.WitnessStatementSource(1))
            End If

            If (witness.WitnessStatementSource.Length > 2) Then
                oWitnessStatementSource3 = GetWitnessStatementSource(witness.WitnessStatementSource(2))
            End If

            If (witness.WitnessStatementSource.Length > 3) Then
                oWitnessStatementSource4 = GetWitnessStatementSource(witness.WitnessStatementSource(3))
            End If
        End If

        ''
        '' get witness observation verification
        ''
        Dim oWitnessObservationVerification1 As Object = DBNull.Value
        Dim oWitnessObservationVerification2 As Object = DBNull.Value
        Dim oWitnessObservationVerification3 As Object = DBNull.Value
        If (witness.WitnessObservationVerification IsNot Nothing) Then
            If (witness.WitnessObservationVerification.Length > 0) Then
                ' Entries beyond the third are ignored.
                oWitnessObservationVerification1 = GetWitnessObservationVerification(witness.WitnessObservationVerification(0))
            End If

            If (witness.WitnessObservationVerification.Length > 1) Then
                oWitnessObservationVerification2 = GetWitnessObservationVerification(witness.WitnessObservationVerification(1))
            End If

            If (witness.WitnessObservationVerification.Length > 2) Then
                oWitnessObservationVerification3 = GetWitnessObservationVerification(witness.WitnessObservationVerification(2))
            End If
        End If

        ''
        '' get witness statement type
        ''
        Dim oWitnessStatementType1 As Object = DBNull.Value
        Dim oWitnessStatementType2 As Object = DBNull.Value
        If (witness.WitnessStatementType IsNot Nothing) Then
            If (witness.WitnessStatementType.Length > 0) Then
                ' Entries beyond the second are ignored.
                oWitnessStatementType1 = GetWitnessStatementType(witness.WitnessStatementType(0))
            End If

            If (witness.WitnessStatementType.Length > 1) Then
                oWitnessStatementType2 = GetWitnessStatementType(witness.WitnessStatementType(1))
            End If
        End If

        ''
        '' set up parameters
        ''
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostWitness]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            .Parameters.Add(GetInputParameter("@PersonID", SqlDbType.Int, personId))
            .Parameters.Add(GetInputParameter("@WitnessStatementSource1", SqlDbType.Int, oWitnessStatementSource1))
            .Parameters.Add(GetInputParameter("@WitnessStatementSource2", SqlDbType.Int, oWitnessStatementSource2))
            .Parameters.Add(GetInputParameter("@WitnessStatementSource3", SqlDbType.Int, oWitnessStatementSource3))
            .Parameters.Add(GetInputParameter("@WitnessStatementSource4", SqlDbType.Int, oWitnessStatementSource4))
            .Parameters.Add(GetInputParameter("@WitnessObservationVerification1", SqlDbType.Int, oWitnessObservationVerification1))
            .Parameters.Add(GetInputParameter("@WitnessObservationVerification2", SqlDbType.Int, oWitnessObservationVerification2))
            .Parameters.Add(GetInputParameter("@WitnessObservationVerification3", SqlDbType.Int, oWitnessObservationVerification3))
            .Parameters.Add(GetInputParameter("@WitnessStatementType1", SqlDbType.Int, oWitnessStatementType1))
            .Parameters.Add(GetInputParameter("@WitnessStatementType2", SqlDbType.Int, oWitnessStatementType2))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))
        End With
        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            ' No return value is read; success is the absence of an exception.
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostWitness: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try
    End Sub
#End Region

#Region " Attachment "
    ''' <summary>
    ''' Stores the joined VendorSpecific text and its type label for a crash. The content is sent as
    ''' VarChar with no Size, so SqlClient sizes it from the text length.
    ''' </summary>
    Private Shared Sub PostAttachment(iCrashID As Integer, fileType As String, fileContent As String)

        ''
        '' set up parameters
        ''
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.StoredProcedure
            .CommandTimeout = 60   'Seconds
            .CommandText = "[PostAttachment]"
            .Parameters.Add(GetInputParameter("@CrashID", SqlDbType.Int, iCrashID))
            .Parameters.Add(GetInputParameter("@FileType", SqlDbType.VarChar, fileType))
            .Parameters.Add(GetInputParameter("@FileContent", SqlDbType.VarChar, fileContent))
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, UserName))
        End With
        Try
            ' A new connection per attachment, opened inside Try so failures carry this method's
            ' name.
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.PostAttachment: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try
    End Sub
#End Region

#Region " Witness Helper Methods "
    ''' <summary>
    ''' Maps enum members named ItemN to N: Item1 through Item4 give 1 to 4, and Item88 gives 88. A
    ''' missing value or any other member returns DBNull, so the caller can pass the result straight
    ''' into an Int parameter.
    ''' </summary>
    Private Shared Function GetWitnessStatementSource(witnessStatementSource As Nullable(Of typeWitnessWitnessStatementSource)) As Object
        Dim retVal As Object = DBNull.Value
        If witnessStatementSource.HasValue Then
            ' Comparing a nullable with an enum member gives a nullable Boolean; the HasValue
            ' check above guarantees it is never Nothing here.
            If witnessStatementSource = typeWitnessWitnessStatementSource.Item1 Then
                retVal = 1
            ElseIf witnessStatementSource = typeWitnessWitnessStatementSource.Item2 Then
                retVal = 2
            ElseIf witnessStatementSource = typeWitnessWitnessStatementSource.Item3 Then
                retVal = 3
            ElseIf witnessStatementSource = typeWitnessWitnessStatementSource.Item4 Then
                retVal = 4
            ElseIf witnessStatementSource = typeWitnessWitnessStatementSource.Item88 Then
                retVal = 88
            End If
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' Same mapping approach for observation verification: Item1 through Item5 give 1 to 5 and
    ''' Item88 gives 88; anything else, or no value, returns DBNull.
    ''' </summary>
    Private Shared Function GetWitnessObservationVerification(witnessObservationVerification As Nullable(Of typeWitnessWitnessObservationVerification)) As Object
        Dim retVal As Object = DBNull.Value
        If witnessObservationVerification.HasValue Then
            If witnessObservationVerification = typeWitnessWitnessObservationVerification.Item1 Then
                retVal = 1
            ElseIf witnessObservationVerification = typeWitnessWitnessObservationVerification.Item2 Then
                retVal = 2
            ElseIf witnessObservationVerification = typeWitnessWitnessObservationVerification.Item3 Then
                retVal = 3
            ElseIf witnessObservationVerification = typeWitnessWitnessObservationVerification.Item4 Then
                retVal = 4
            ElseIf witnessObservationVerification = typeWitnessWitnessObservationVerification.Item5 Then
                retVal = 5
            ElseIf witnessObservationVerification = typeWitnessWitnessObservationVerification.Item88 Then
                retVal = 88
            End If
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' Same mapping approach for statement type: Item1 through Item5 give 1 to 5 and Item88 gives
    ''' 88; anything else, or no value, returns DBNull.
    ''' </summary>
    Private Shared Function GetWitnessStatementType(witnessStatementType As Nullable(Of typeWitnessWitnessStatementType)) As Object
        Dim retVal As Object = DBNull.Value
        If witnessStatementType.HasValue Then
            If witnessStatementType = typeWitnessWitnessStatementType.Item1 Then
                retVal = 1
            ElseIf witnessStatementType = typeWitnessWitnessStatementType.Item2 Then
                retVal = 2
            ElseIf witnessStatementType = typeWitnessWitnessStatementType.Item3 Then
                retVal = 3
            ElseIf witnessStatementType = typeWitnessWitnessStatementType.Item4 Then
                retVal = 4
            ElseIf witnessStatementType = typeWitnessWitnessStatementType.Item5 Then
                retVal = 5
            ElseIf witnessStatementType = typeWitnessWitnessStatementType.Item88 Then
                retVal = 88
            End If
        End If
        Return retVal
    End Function
#End Region

#End Region

    ''' <summary>
    ''' Reads the DOTCaseNumber stored for a crash. The SQL text includes the crash ID as digits
    ''' from CStr of an Integer rather than as a parameter.
    ''' </summary>
    Private Shared Function GetDOTCaseNumber(iCrashID As Integer) As Integer
        Dim iDOTCaseNumber As Integer = 0

        Dim sSQL As String = "SELECT [DOTCaseNumber] FROM [Crashes] WHERE [CrashID] = " & CStr(iCrashID)
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.Text
            .CommandTimeout = 60   'Seconds
            .CommandText = sSQL
        End With
        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            ' The result is taken from ExecuteScalar on the next line; ExecuteNonQuery's result is
            ' discarded.
            sqlCommand.ExecuteNonQuery()
            ' No matching row gives Nothing, which CInt turns into 0; a NULL DOTCaseNumber gives
            ' DBNull, which CInt cannot convert, so the call throws and is wrapped.
            iDOTCaseNumber = CInt(sqlCommand.ExecuteScalar())
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.GetDOTCaseNumber: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try

        Return iDOTCaseNumber
    End Function

    ''' <summary>
    ''' Resolves a user name to its UserID with a parameterized query; PostCrash uses it to turn the
    ''' configured assignee name into an ID.
    ''' </summary>
    Private Shared Function GetUserID(assignedUserName As String) As Integer
        Dim iUserID As Integer = 0

        Dim sSQL As String = "SELECT [UserID] FROM [Users] WHERE [UserName] = @UserName"
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandType = CommandType.Text
            .CommandTimeout = 60   'Seconds
            .CommandText = sSQL
            .Parameters.Add(GetInputParameter("@UserName", SqlDbType.VarChar, assignedUserName))
        End With
        Try
            sqlCommand.Connection = New SqlConnection(CurrentConfiguration.CAS2ConnectionString)
            sqlCommand.Connection.Open()
            sqlCommand.ExecuteNonQuery()
            ' No matching user gives Nothing, which CInt turns into 0, so PostCrash leaves
            ' @AssignedTo as DBNull.
            iUserID = CInt(sqlCommand.ExecuteScalar())
        Catch ex As Exception
            Throw New Exception("Exception in CAS2Controller.GetUserID: " & ex.Message, ex)
        Finally
            If sqlCommand.Connection.State <> ConnectionState.Closed Then
                sqlCommand.Connection.Close()
            End If
            sqlCommand = Nothing
        End Try

        Return iUserID
    End Function

    ''' <summary>
    ''' Builds an input parameter with a type but no Size, so string lengths are inferred from each
    ''' value. A Value of Nothing is left unset, which SqlClient does not send as SQL NULL; that is
    ''' why callers pass DBNull.Value explicitly for absent optional values.
    ''' </summary>
    Public Shared Function GetInputParameter(parameterName As String, dbType As SqlDbType, value As Object) As SqlParameter
        Dim parameter As New SqlParameter(parameterName, dbType)
        parameter.Direction = ParameterDirection.Input
        parameter.Value = value
        Return parameter
    End Function

End Class
