Option Explicit On
Imports System.Collections.Generic
Imports System.Threading
Imports System.Text.RegularExpressions

Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.XPath
Imports System.Xml.Serialization

Imports CrashValidator

Imports System.Configuration
Imports System.IO
Imports System.Text
''' <summary>
''' Runs one import pass over crash-report XML files: it copies up to 100 .xml files per agency
''' folder from an SFTP server into matching local subfolders, then handles each local file.
''' ProcessOneFile loads the XML, patches common data variations with FixupXml, validates it against
''' the schema and edit rules, and posts results and accepted cases to the configured databases.
''' ProcessCrashDataFiles then renames the file, writes logs, emails contacts about failures,
''' uploads the logs and removes processed files from the server. One SFTP session is reopened on
''' demand through CurrentFTPSession, and console lines are buffered for a closing summary email.
''' </summary>
Public Class ImportBO
  Implements IDisposable

  ''' <summary>
  ''' Stages a run moves through. Assigning StageOfProcessing echoes the stage name to the console
  ''' log, so the sequence of names shows how far a run or a file got before a failure.
  ''' </summary>
  Public Enum StagesOfProcessing

    Idle = 0
    Preparation = 1
    OpeningSession = 2
    SessionOpened = 3
    Synchronization = 4
    InitializingTransmissionLog = 5
    RecordingReceiptInLogFile = 6
    EstablishingDatabaseConnection = 7
    ValidatingAgainstSchema = 8
    PostingRawContentsToDatabase = 9
    ValidatingAgainstBusinessRules = 10
    ComposingNotification = 11
    PostingTransmissionLogToRemoteHost = 12
    Cleanup = 13
    Finished = 14
  End Enum


  ''' <summary>
  ''' Agency contact rows, loaded once per instance by ProcessCrashDataFiles; matched on the
  ''' Foldername column to find email recipients and on LawEnforcementAgencyID to find agency names.
  ''' </summary>
  Private _ContactInfo As DataSet
  ''' <summary>
  ''' Backing field for the shared SFTP session; read through CurrentFTPSession, which opens it
  ''' lazily, and cleared by CloseWinSCPSession and Dispose.
  ''' </summary>
  Private _CurrentFTPSession As WinSCP.Session
  ''' <summary>
  ''' Start time of the current run; stamped into renamed filenames and used as every document's
  ''' processed date, so all files of one run share it.
  ''' </summary>
  Private _DateTimeOfLastProcess As DateTime
  ''' <summary>
  ''' Agency folder rows (FolderName, LawEnforcementAgencyID) that drive both the download loop and
  ''' the local processing loop; filled lazily by the FolderInfo getter.
  ''' </summary>
  Private _FolderInfo As DataSet
  Private _Logger As New Logger()
  Private _StageOfProcessing As StagesOfProcessing = StagesOfProcessing.Idle

  Private mblnDocumentIsValidAgainstSchema As Boolean = False
  ''' <summary>
  ''' Results of the last schema validation: errors make the document schema-invalid, warnings alone
  ''' do not.
  ''' </summary>
  Private mblnSchemaValidationErrorsWereRaised As Boolean = False
  Private mblnSchemaValidationWarningsWereRaised As Boolean = False
  ''' <summary>
  ''' Violation text from the last schema validation, set by ProcessOneFile and read by the email
  ''' body in ProcessCrashDataFiles; it is reset before each file.
  ''' </summary>
  Private mstrViolationDetails As String = ""
  Private mstrLogFilespec As String = Nothing
  ''' <summary>
  ''' Every timestamped line written by WriteConsoleLine is appended here and mailed as one message
  ''' by SendConsoleLogEmail at the end of ProcessCrashDataFiles.
  ''' </summary>
  Private ConsoleLog As New StringBuilder()
  ''' <summary>
  ''' Captured when the instance is created; shown in the summary email subject.
  ''' </summary>
  Private StartTime As DateTime = DateTime.Now
  ''' <summary>
  ''' Incremented once per ProcessOneFile call, across all folders, for the summary email subject.
  ''' </summary>
  Private TotalCountOfFilesProcessed As Integer = 0

  Public Property DateTimeOfLastProcess() As DateTime
    Get
      Return _DateTimeOfLastProcess
    End Get
    Set(ByVal value As DateTime)
      _DateTimeOfLastProcess = value
    End Set
  End Property

  Public Property Logger() As Logger
    Get
      Return _Logger
    End Get
    Set(ByVal value As Logger)
      _Logger = value
    End Set
  End Property

  ''' <summary>
  ''' Namespace bound to the 'dot' prefix for business-rule XPath queries and passed to the schema
  ''' validator: taken from configuration when no CAS2 connection string is set, otherwise from
  ''' CAS2Controller.
  ''' </summary>
  Public ReadOnly Property SchemaNamespace() As String
    Get
      Dim strReturnValue As String = String.Empty
      If String.IsNullOrEmpty(CurrentConfiguration.CAS2ConnectionString) Then
        strReturnValue = CurrentConfiguration.SchemaNamespace
      Else
        strReturnValue = CAS2Controller.SchemaNamespace
      End If
      Return strReturnValue
    End Get
  End Property


  Public Property StageOfProcessing() As StagesOfProcessing
    Get
      Return _StageOfProcessing
    End Get
    Set(ByVal value As StagesOfProcessing)
      ' Because the setter writes through WriteConsoleLine, each stage change adds a timestamped
      ' line to both the console and the emailed console log.
      _StageOfProcessing = value
      WriteConsoleLine(_StageOfProcessing.ToString)
    End Set
  End Property

  ''' <summary>
  ''' The three Has* properties test whether a setting is non-empty; an empty CAS1 or CAS2
  ''' connection string or FTP host name turns off every step guarded by them.
  ''' </summary>
  Public ReadOnly Property HasCAS1Database() As Boolean
    Get
      Return Not String.IsNullOrEmpty(CurrentConfiguration.CAS1ConnectionString)
    End Get
  End Property
  Public ReadOnly Property HasCAS2Database() As Boolean
    Get
      Return Not String.IsNullOrEmpty(CurrentConfiguration.CAS2ConnectionString)
    End Get
  End Property
  Public ReadOnly Property HasFTP() As Boolean
    Get
      Return Not String.IsNullOrEmpty(CurrentConfiguration.FTPHostName)
    End Get
  End Property

  Private Property ContactInfo() As DataSet
    Get
      Return _ContactInfo
    End Get
    Set(ByVal value As DataSet)
      _ContactInfo = value
    End Set
  End Property

  ''' <summary>
  ''' Returns the shared session, opening one when none exists; with ForceNewSession an open session
  ''' is disposed first and a new one opened. OpenWinSCPSession returns Nothing on failure, so the
  ''' field stays empty and the next read tries to open again.
  ''' </summary>
  Private Property CurrentFTPSession(Optional ByVal ForceNewSession As Boolean = False) As WinSCP.Session
    Get
      If ForceNewSession AndAlso _CurrentFTPSession IsNot Nothing Then
        Try
          If _CurrentFTPSession.Opened Then _CurrentFTPSession.Dispose()
        Finally
          ' The Finally clears and reopens even when Dispose throws.
          _CurrentFTPSession = Nothing
          _CurrentFTPSession = OpenWinSCPSession()
        End Try
      End If
      If _CurrentFTPSession Is Nothing Then _CurrentFTPSession = OpenWinSCPSession()
      Return _CurrentFTPSession
    End Get
    Set(ByVal value As WinSCP.Session)
      _CurrentFTPSession = value
    End Set
  End Property

  ''' <summary>
  ''' Lazy loader: with a CAS2 database it fills the DataSet from CAS2Controller whenever it is
  ''' missing, uninitialized or has no tables. Without CAS2 it returns whatever was assigned,
  ''' Nothing unless set, and callers then throw "Unable to reference folder information".
  ''' </summary>
  Private Property FolderInfo() As DataSet
    Get
      If HasCAS2Database Then
        If (_FolderInfo Is Nothing OrElse Not _FolderInfo.IsInitialized) OrElse _FolderInfo.Tables.Count < 1 Then
          CAS2Controller.GetFolderInformationForAgencies(_FolderInfo)
          ' With ExternalCoderFolder configured, an extra row maps that folder to agency ID
          ' "external", so its files are downloaded and processed like an agency's; the row is
          ' added only on the load that fills the table.
          If Not String.IsNullOrEmpty(CurrentConfiguration.ExternalCoderFolder) Then
            Dim dr As DataRow = _FolderInfo.Tables(0).NewRow
            dr("LawEnforcementAgencyID") = "external"
            dr("FolderName") = CurrentConfiguration.ExternalCoderFolder
            _FolderInfo.Tables(0).Rows.Add(dr)
          End If
        End If
      End If
      Return _FolderInfo
    End Get
    Set(ByVal value As DataSet)
      _FolderInfo = value
    End Set
  End Property

  ''' <summary>
  ''' Whole-run driver. Order matters: contact and folder info must exist before downloading,
  ''' downloads precede local processing, and logs are uploaded before remote XML files are removed.
  ''' Returns -1 when an exception ends the run before the cleanup stage and 0 once cleanup is
  ''' reached; either way the session is closed and the console log emailed.
  ''' </summary>
  Public Function ProcessCrashDataFiles() As Long
    Dim lngCountOfFilesCopied As Long = -1
    Dim objDocumentProperties As SubmissionDocument
    Dim setSchemaCache As XmlSchemaSet
    Dim strXmlFilename As String
    Dim strFoldername As String
    Dim strAgencyCode As String
    Dim strNamespace As String
    Dim strLocalDataFolder As String
    Dim strRemoteDataFolder As String
    Try
      objDocumentProperties = New SubmissionDocument
      setSchemaCache = New XmlSchemaSet
      strXmlFilename = ""
      strFoldername = ""
      strNamespace = ""
      'Start up
      StageOfProcessing = StagesOfProcessing.Preparation
      ' One timestamp for the whole run, reused in log text, renamed filenames and each document's
      ' processed date.
      DateTimeOfLastProcess = DateTime.Now
      Logger.WriteMessageToLog("Processes started at: " & DateTimeOfLastProcess, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)

      ' Contact info is fetched once per instance; a nonzero return from CAS2Controller is treated
      ' as failure and aborts the run through the outer handler.
      If ContactInfo Is Nothing Then
        If CAS2Controller.GetContactInformationForAllAgencies(ContactInfo) <> 0 Then
          Throw New Exception("Unable to obtain the agency contact information.")
        End If
      End If

      strLocalDataFolder = CurrentConfiguration.LocalDataFolder
      ' Strips one trailing slash or backslash so later joins with "\" do not double it, e.g.
      ' "D:\data\" becomes "D:\data". An empty setting makes Last throw, which the outer handler
      ' logs.
      If strLocalDataFolder.Last = "\" Or strLocalDataFolder.Last = "/" Then
        strLocalDataFolder = strLocalDataFolder.Substring(0, strLocalDataFolder.Length - 1)
      End If
      ' The local root is created on first use; subfolders are created per agency during the
      ' download.
      If Not Directory.Exists(strLocalDataFolder) Then Directory.CreateDirectory(strLocalDataFolder)
      'Copy files from the sftp server to the local host
      strRemoteDataFolder = CurrentConfiguration.RemoteDataFolder
      If strRemoteDataFolder.Last = "\" Or strRemoteDataFolder.Last = "/" Then
        strRemoteDataFolder = strRemoteDataFolder.Substring(0, strRemoteDataFolder.Length - 1)
      End If
      ' Remote paths are joined with "/", local paths with "\"; the same folder name is used on
      ' both sides.
      CopyFilesFromRemoteFolders(strLocalDataFolder, strRemoteDataFolder)

      'Process any xml files in each of the subfolders
      If FolderInfo Is Nothing OrElse Not FolderInfo.IsInitialized OrElse FolderInfo.Tables.Count < 1 Then
        Throw New Exception("Unable to reference folder information: No files will be processed on the local host.")
      Else
        ' Each FolderInfo row names a local subfolder; a folder that does not exist locally, or
        ' holds no .xml files, is skipped entirely, including its transmission log.
        For intFolderIndex As Integer = 0 To FolderInfo.Tables(0).Rows.Count - 1
          strNamespace = ""
          strFoldername = CStr(FolderInfo.Tables(0).Rows(intFolderIndex).Item("Foldername"))
          Logger.WriteMessageToLog(vbCrLf & "---------------------" & vbCrLf & "Processing folder: " & strFoldername, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)

          Dim diDirectoryInfo As DirectoryInfo = New DirectoryInfo(strLocalDataFolder & "\" & strFoldername)
          If diDirectoryInfo.Exists Then
            ' Renamed files end in ".processed_on_..." and no longer have an .xml extension, so
            ' this scan does not pick them up again.
            Dim arrFileInfos As FileInfo() = diDirectoryInfo.GetFiles("*.xml")
            Logger.WriteMessageToLog(arrFileInfos.Count.ToString & " files to be processed in folder.", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)

            If arrFileInfos.Count > 0 Then
              'Establish the transmission log file
              Dim strTransmissionLogFilespec As String = Nothing
              ' The transmission log is kept only when SFTP is configured, because it lives in the
              ' synchronized folder and is uploaded back at the end.
              If HasFTP Then
                StageOfProcessing = StagesOfProcessing.InitializingTransmissionLog
                If HasFTP Then strTransmissionLogFilespec = strLocalDataFolder & "\" & strFoldername & "\" & "TransmissionHistory.txt"
                If Not String.IsNullOrEmpty(strTransmissionLogFilespec) Then
                  Try
                    If IO.File.Exists(strTransmissionLogFilespec) Then
                      Dim objFI As New FileInfo(strTransmissionLogFilespec)
                      ' A log larger than 50 MB (50 × 1024 × 1024 = 52,428,800 bytes) is deleted,
                      ' and the check below starts a new one with a header line; errors during the
                      ' size check are ignored.
                      If objFI.Length > 50 * 1024 * 1024 Then objFI.Delete()
                    End If
                  Catch ex As Exception
                    'Nothing
                  End Try
                  If Not File.Exists(strTransmissionLogFilespec) Then
                    Logger.WriteToTextFile(strTransmissionLogFilespec, "Start of log file: " & strFoldername & "\" & "TransmissionHistory.txt" & System.Environment.NewLine & System.Environment.NewLine)
                  End If
                End If
              End If

              'Initialize the date submitted

              strAgencyCode = ""

              ' Case-insensitive folder-name lookup of the agency ID; an empty string means no
              ' match, and ProcessOneFile then leaves each crash's SourceOfInformation as the file
              ' states it.
              strAgencyCode = AgencyForFolder(strFoldername)

              Dim booDocumentIsFatal As Boolean = False
              Dim intFileCountInFolder As Integer = 0
              ' Per-folder queues of log files to upload and XML names to delete on the server;
              ' filled only when SFTP is configured.
              Dim lstXmlFilesReadyToTransfer As New List(Of String)
              Dim lstXmlFilesReadyToRemove As New List(Of String)

              For Each fiFile As FileInfo In arrFileInfos
                If fiFile IsNot Nothing Then
                  intFileCountInFolder += 1
                  WriteConsoleLine("Processing " & CStr(intFileCountInFolder) & " of " & CStr(arrFileInfos.Length) & ", " & IO.Path.GetFileName(fiFile.FullName))
                  strXmlFilename = fiFile.Name
                  'Record the process in a separate log file for future reference
                  Dim strFilespecForProcessingLog As String = IO.Path.GetFileNameWithoutExtension(fiFile.FullName) & ".log"

                  ' Per-file log beside the XML, e.g. "case1.xml" gets "case1.log" in the same
                  ' subfolder; deleting it first means the log covers only this run's processing.
                  Dim strLogFilespec As String = strLocalDataFolder & "\" & strFoldername & "\" & strFilespecForProcessingLog
                  Try
                    IO.File.Delete(strLogFilespec)
                  Catch ex As Exception
                    'Ignore an error due to non-existence of non-locking of file
                  End Try

                  Dim blnDocumentInvalid As Boolean

                  Dim strTransmissionResults As String = ""
                  ' Cleared before each file so the email for a file that fails to load, or skips
                  ' schema validation, does not show the previous file's violations.
                  mstrViolationDetails = ""

                  strXmlFilename = fiFile.Name
                  Logger.WriteMessageToLog(strLogFilespec, "-------------------------------------------------", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
                  Logger.WriteMessageToLog(strLogFilespec, "Reading file: " & fiFile.FullName, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)

                  ' ProcessOneFile replaces objDocumentProperties through ByRef and fills
                  ' strTransmissionResults. A failure to read the file inside it is caught neither
                  ' there nor here, so it ends the whole run.
                  blnDocumentInvalid = ProcessOneFile(strLocalDataFolder & "\" & strFoldername & "\" & strXmlFilename, objDocumentProperties, strTransmissionResults, setSchemaCache, strAgencyCode, strLogFilespec)
                  If Not String.IsNullOrEmpty(strTransmissionLogFilespec) Then Logger.WriteToTextFile(strTransmissionLogFilespec, strTransmissionResults)

                  'Record the document properties into the data warehouse
                  If HasCAS2Database Then
                    With objDocumentProperties
                      ' Indexed values 0 to 8 are the transmitter email addresses ProcessOneFile
                      ' copied from the document.
                      CAS2Controller.PostDocumentResults(.DocumentID, .LawEnforcementAgencyID, .ExpectedXMLSchema, .UnableToLoadFile, .IsValidAgainstSchema, .ProcessingException, .TestCaseIndicator, .OtherIndicators, .DocumentGenerationDate, .CountOfCasesInDocumentReported, .CountOfCasesInDocumentActual, .TransmitterID, objDocumentProperties(0), objDocumentProperties(1), objDocumentProperties(2), objDocumentProperties(3), objDocumentProperties(4), objDocumentProperties(5), objDocumentProperties(6), objDocumentProperties(7), objDocumentProperties(8), .VendorSpecific)
                    End With
                  End If

                  'Record the file in a separate log file for future reference
                  If HasFTP Then
                    ' Renaming happens only with SFTP and the setting on; negative counts are
                    ' clamped to zero first. The original name gets the run time and a suffix
                    ' appended, e.g. "case1.xml.processed_on_yyyyMMdd_HHmmss_SchemaInvalid";
                    ' LoadFail takes precedence over SchemaInvalid.
                    If CurrentConfiguration.RenameCrashReportFileAfterProcessing Then
                      If objDocumentProperties.CountOfValidationErrors < 0 Then objDocumentProperties.CountOfValidationErrors = 0
                      If objDocumentProperties.CountOfValidationWarnings < 0 Then objDocumentProperties.CountOfValidationWarnings = 0
                      Dim strDateTime As String = Format(DateTimeOfLastProcess, "yyyyMMdd_HHmmss")
                      Dim strNewFilename As String = strXmlFilename & ".processed_on_" & strDateTime
                      If objDocumentProperties.UnableToLoadFile Then
                        strNewFilename = strNewFilename & "_" & "LoadFail"
                      Else
                        If Not objDocumentProperties.IsValidAgainstSchema Then
                          strNewFilename = strNewFilename & "_" & "SchemaInvalid"
                        End If
                      End If
                      My.Computer.FileSystem.RenameFile(strLocalDataFolder & "\" & strFoldername & "\" & strXmlFilename, strNewFilename.Trim)
                      Logger.WriteMessageToLog(strLogFilespec, "File renamed to: " & strNewFilename, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
                      Logger.WriteMessageToLog(strLogFilespec, vbNewLine, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
                    End If

                    'Add a status line to the file in the transmission log
                    Dim strStatus As String = String.Empty
                    ' Conditions are checked top to bottom: load failure, schema invalid,
                    ' edit-rule errors, warnings, processing exception, then OK. A schema-valid
                    ' file with 2 errors and 3 warnings is "[ERROR]"; a file that threw after 1
                    ' warning was counted is "[WARNING]", not "[EXCEPTION]".
                    If objDocumentProperties.UnableToLoadFile Then
                      strStatus = "FAILED"
                    ElseIf objDocumentProperties.IsValidAgainstSchema = False Then
                      strStatus = "INVALID"
                    ElseIf objDocumentProperties.CountOfValidationErrors > 0 Then
                      strStatus = "ERROR"
                    ElseIf objDocumentProperties.CountOfValidationWarnings > 0 Then
                      strStatus = "WARNING"
                    ElseIf objDocumentProperties.ProcessingException Then
                      strStatus = "EXCEPTION"
                    Else
                      strStatus = "OK"
                    End If
                    ' The bracketed status with its line break also starts the email body and ends
                    ' the subject.
                    strStatus = "[" & strStatus & "]" & vbCrLf
                    Logger.InsertTextInFile(strLogFilespec, strStatus)

                    'Determine list of email recipients and compose the notification text message
                    StageOfProcessing = StagesOfProcessing.ComposingNotification
                    Dim dotmail As New DOTEmail()
                    Dim lstEmailAddresses As List(Of String) = New List(Of String)()
                    Dim strEmailAddress As String = ""
                    Dim intContactFieldCounter As Integer
                    Dim blnEmailAddressExists As Boolean = False

                    'Get the list of email addresses from the agency contact information
                    For rowIndex As Integer = 0 To ContactInfo.Tables(0).Rows.Count - 1
                      If strFoldername = ContactInfo.Tables(0).Rows(rowIndex).Item("Foldername") Then
                        intContactFieldCounter = 1
                        Do
                          strEmailAddress = CStr(IIf(IsDBNull(ContactInfo.Tables(0).Rows(rowIndex).Item("TechnicalContactEmailAddress" & intContactFieldCounter.ToString)), "", ContactInfo.Tables(0).Rows(rowIndex).Item("TechnicalContactEmailAddress" & intContactFieldCounter.ToString).ToString))
                          If Not String.IsNullOrEmpty(strEmailAddress) Then
                            blnEmailAddressExists = False
                            ' A contact address equal (trimmed, case-sensitive) to one of the
                            ' document's nine address slots is skipped here; the document loop
                            ' below still adds it, so it ends up in the list in document order.
                            For intDocumentFieldCounter As Integer = 0 To 8
                              If objDocumentProperties(intDocumentFieldCounter) IsNot Nothing AndAlso strEmailAddress.Trim = objDocumentProperties(intDocumentFieldCounter) Then
                                blnEmailAddressExists = True : Exit For
                              End If
                            Next intDocumentFieldCounter
                            If blnEmailAddressExists = False Then
                              strEmailAddress = strEmailAddress.Trim.ToLower
                              ' Addresses are trimmed and lowercased before the duplicate test, so
                              ' two entries differing only by case or surrounding spaces count
                              ' once.
                              If Not String.IsNullOrEmpty(strEmailAddress) AndAlso Not lstEmailAddresses.Contains(strEmailAddress) Then lstEmailAddresses.Add(strEmailAddress)
                            End If
                          End If
                          intContactFieldCounter += 1
                        Loop While intContactFieldCounter <= 9
                      End If
                    Next rowIndex

                    'Add email addresses obtained from the xml file
                    For intFieldIndex As Integer = 0 To 8
                      If objDocumentProperties(intFieldIndex) IsNot Nothing AndAlso objDocumentProperties(intFieldIndex).Length <> 0 Then
                        strEmailAddress = objDocumentProperties(intFieldIndex).Trim.ToLower
                        If Not String.IsNullOrEmpty(strEmailAddress) AndAlso Not lstEmailAddresses.Contains(strEmailAddress) Then lstEmailAddresses.Add(strEmailAddress)
                      End If
                    Next intFieldIndex

                    'Compose the body
                    Dim strEmailBody As String = strStatus & "Received file " & IO.Path.GetFileName(objDocumentProperties.DocumentFilespec) & " from agency " & objDocumentProperties.LawEnforcementAgencyID.ToString & " at " & objDocumentProperties.DocumentProcessedDate.ToString & "." & vbNewLine & vbNewLine & "Status: "
                    If objDocumentProperties.UnableToLoadFile Then
                      strEmailBody = strEmailBody & "Unable to process file." & vbNewLine
                    ElseIf objDocumentProperties.IsValidAgainstSchema = False Then
                      strEmailBody = strEmailBody & "File does not conform to the required schema" & IIf(mstrViolationDetails.Length <> 0, ": " & mstrViolationDetails & vbNewLine, ".") & vbNewLine
                    Else
                      strEmailBody = strEmailBody & "File conforms to the required schema." & vbNewLine & "Total Cases: " & objDocumentProperties.CountOfCasesInDocumentActual.ToString & vbNewLine & "Cases Accepted: " & objDocumentProperties.CountOfCasesAccepted.ToString & vbNewLine & "Cases Rejected: " & objDocumentProperties.CountOfCasesRejected.ToString & vbNewLine & "Total Warnings: " & objDocumentProperties.CountOfValidationWarnings.ToString & vbNewLine & "Total Errors: " & objDocumentProperties.CountOfValidationErrors.ToString & vbNewLine
                    End If
                    strEmailBody = strEmailBody & vbNewLine & vbNewLine & strTransmissionResults

                    ' Comma-separated support addresses from configuration are always added, so
                    ' the list is non-empty whenever that setting holds an entry.
                    Dim strRecipient As String = CurrentConfiguration.ApplicationSupportEmailAddresses
                    If Not String.IsNullOrEmpty(strRecipient) Then
                      Dim arrBuffer = strRecipient.Split(New Char() {","c})

                      For Each strEmailAddress In arrBuffer
                        strEmailAddress = strEmailAddress.Trim.ToLower
                        If Not String.IsNullOrEmpty(strEmailAddress) AndAlso Not lstEmailAddresses.Contains(strEmailAddress) Then lstEmailAddresses.Add(strEmailAddress)
                      Next
                    End If

                    ' Mail goes out only outside debugging mode and only for a load failure,
                    ' processing exception, schema failure, edit-rule errors or a temporary
                    ' warning; an OK file, or one with ordinary warnings only, sends nothing.
                    If Not CurrentConfiguration.IsDebugging Then
                      If lstEmailAddresses.Count > 0 Then
                        If objDocumentProperties.UnableToLoadFile Or objDocumentProperties.ProcessingException _
                          Or Not objDocumentProperties.IsValidAgainstSchema _
                          Or objDocumentProperties.CountOfValidationErrors > 0 _
                          Or objDocumentProperties.HasTemporaryWarning Then
                          Dim strSubject As String = "Crash Data Processing Results: " & strXmlFilename & " " & strStatus
                          Dim strRecipientsList As String = String.Join(",", lstEmailAddresses)
                          dotmail.Send(strEmailBody, strSubject, strRecipientsList, "")
                          Logger.WriteMessageToLog(strLogFilespec, "Email Sent to " & strRecipientsList & ". ", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
                        End If
                      End If
                    End If
                    ' Both queues are filled for every file handled with SFTP on, whether or not
                    ' mail was sent; the original name, not the renamed one, is queued for remote
                    ' removal.
                    lstXmlFilesReadyToTransfer.Add(strLogFilespec)
                    lstXmlFilesReadyToRemove.Add(strXmlFilename)
                  End If
                End If
                WriteConsoleLine(String.Empty)
              Next fiFile

              'Transfer each log file to the remote folder
              WriteConsoleLine("Posting " & lstXmlFilesReadyToTransfer.Count & " log files to " & strFoldername)
              ' Logs are uploaded before any remote XML is removed. Both loops share one Try, so a
              ' failed upload skips the remaining uploads and every removal for this folder,
              ' leaving the XML on the server to be downloaded and processed again next run.
              Try
                For Each strLogFilespec In lstXmlFilesReadyToTransfer
                  TransferFile(CurrentFTPSession, strLogFilespec, strRemoteDataFolder & "/" & strFoldername & "/" & IO.Path.GetFileName(strLogFilespec), strFoldername)
                Next strLogFilespec

                'Remove the xml files that have been processed from the remote folder
                WriteConsoleLine("Removing " & lstXmlFilesReadyToRemove.Count & " xml files from " & strFoldername)
                For Each strXmlFile As String In lstXmlFilesReadyToRemove
                  CurrentFTPSession.RemoveFiles(strRemoteDataFolder & "/" & strFoldername & "/" & strXmlFile)
                Next strXmlFile
              Catch ex As Exception
                WriteConsoleLine("Exception from CurrentFTPSession.RemoveFiles: " & ex.Message)
              End Try

              'Transfer the transmission log to the remote folder
              StageOfProcessing = StagesOfProcessing.PostingTransmissionLogToRemoteHost
              ' Unlike the block above, a failure here is not caught locally and ends the run
              ' through the outer handler.
              TransferFile(CurrentFTPSession, strTransmissionLogFilespec, strRemoteDataFolder & "/" & strFoldername & "/" & "TransmissionHistory.txt", strFoldername)

              Logger.WriteMessageToLog(" ", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
              WriteConsoleLine(String.Empty)
            End If
          End If
        Next intFolderIndex
      End If

      'Termination processing
      Try : CurrentFTPSession.Dispose : Catch ex As Exception : End Try
      ' Assigning through the property setter clears the field, so any later read opens a new
      ' session.
      CurrentFTPSession = Nothing

      'Perform file cleanup
      StageOfProcessing = StagesOfProcessing.Cleanup
      lngCountOfFilesCopied = 0
      ' With CleanupAfterDays = 30, files last written more than 30 days before now are deleted
      ' from each immediate subfolder of the local data folder; files directly in that folder or
      ' deeper down are not touched. Zero or a negative value turns cleanup off.
      If CurrentConfiguration.CleanupAfterDays > 0 Then
        Dim dtmTargetDateTime As DateTime = (Date.Now.AddDays(CurrentConfiguration.CleanupAfterDays * -1))
        For Each diIterator As DirectoryInfo In New DirectoryInfo(strLocalDataFolder).GetDirectories
          For Each fiIterator As FileInfo In diIterator.GetFiles
            If fiIterator.LastWriteTime < dtmTargetDateTime Then fiIterator.Delete()
          Next fiIterator
        Next diIterator
      End If

      'Dispose of all the business objects created in this run
      Try
        strXmlFilename = Nothing
        strFoldername = Nothing
        strAgencyCode = Nothing
        objDocumentProperties = Nothing
        setSchemaCache = Nothing
      Catch ex As Exception
        Dim strMessage As String = "Exception thrown in ProcessCrashDataFiles: " & ex.Message
        Debug.Print(strMessage)
        WriteConsoleLine(strMessage)
        Logger.WriteMessageToLog(Logger.LogFileSpec, strMessage, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
      End Try

      StageOfProcessing = StagesOfProcessing.Finished
      WriteConsoleLine(String.Empty)
    Catch ex As Exception
      Dim strMessage As String = "Exception thrown in ProcessCrashDataFiles: " & ex.Message
      Debug.Print(strMessage)
      WriteConsoleLine(strMessage)
      Logger.WriteMessageToLog(Logger.LogFileSpec, strMessage, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
    Finally
      ' The session is closed even after a failure, and the field is cleared whether or not
      ' closing throws.
      Try
        Try : CloseWinSCPSession()
        Catch ex As Exception : End Try
      Finally
        CurrentFTPSession = Nothing
      End Try
    End Try
    ' Runs after success or failure, so the emailed console log includes any exception message
    ' written above.
    SendConsoleLogEmail()
    Return (lngCountOfFilesCopied)
  End Function

  ''' <summary>
  ''' Returns True when the file could not be loaded or business-rule processing threw; a
  ''' schema-invalid file returns False and is reported through IsValidAgainstSchema instead.
  ''' strTextForFileResults collects the text the caller appends to the transmission log and email.
  ''' </summary>
  Public Function ProcessOneFile(ByVal fileSpec As String, ByRef objDocumentProperties As SubmissionDocument, ByRef strTextForFileResults As String, ByVal setSchemaCache As XmlSchemaSet, ByVal strAgencyCode As String, ByVal strLogFilespec As String) As Boolean
    'Return value indicates wither the document is valid against schema
    Dim booDocumentIsNotValid As Boolean = False

    mstrLogFilespec = strLogFilespec
    Logger.WriteMessageToLog(strLogFilespec, "Processing " & fileSpec & "...", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
    ' Counted before anything can fail, so the summary subject includes files that later threw.
    TotalCountOfFilesProcessed += 1

    ' The caller's object is replaced, so nothing from the previous file carries over.
    objDocumentProperties = New SubmissionDocument

    'Initialize document properties
    With objDocumentProperties
      .DocumentFilespec = fileSpec
      .LawEnforcementAgencyID = strAgencyCode
      ' Initial transmitter ID; replaced only when the document has a
      ' DocumentOriginator/TransmitterID element.
      .TransmitterID = CStr(-32766)
      .DocumentTypeCode = 1
      .DocumentProcessedDate = DateTimeOfLastProcess
      ' The raw text is read before XML parsing and is what gets posted to CAS2; a read error here
      ' is not caught in this method.
      .DocumentContent = GetFileContents(fileSpec)
      .CountOfCasesAccepted = 0
      .CountOfCasesInDocumentActual = 0
      .CountOfCasesInDocumentReported = 0
      .CountOfValidationErrors = 0
      .CountOfValidationWarnings = 0
      .ExpectedXMLSchema = "http://schemas.example/crash/" & CurrentConfiguration.SchemaFileName
      ' Starts True so a file that fails to load is reported through UnableToLoadFile rather than
      ' as schema-invalid, and an open fatal case that skips schema validation counts as valid.
      .IsValidAgainstSchema = True
      .UnableToLoadFile = False
      .HasTemporaryWarning = False
      .VendorSpecific = Nothing
    End With

    'Record the process in a console log
    StageOfProcessing = StagesOfProcessing.RecordingReceiptInLogFile
    strTextForFileResults = vbCrLf & vbCrLf & "File processed at " & DateTimeOfLastProcess.ToString & ": " & IO.Path.GetFileName(fileSpec)
    ' The header goes straight into the folder's transmission log; strTextForFileResults is
    ' usually overwritten further down by the load or schema result.
    If HasFTP Then Logger.WriteToTextFile(IO.Path.Combine(IO.Path.GetDirectoryName(fileSpec), "TransmissionHistory.txt"), strTextForFileResults)

    'Post the document contents into the data warehouse
    If HasCAS2Database Then
      StageOfProcessing = StagesOfProcessing.PostingRawContentsToDatabase
      With objDocumentProperties
        ' DocumentID ties every later CAS2 posting for this file together; without CAS2 it is not
        ' assigned here.
        objDocumentProperties.DocumentID = CInt(CAS2Controller.PostDocumentContents(.DocumentFilespec, .DocumentProcessedDate, .DocumentTypeCode, .DocumentContent))
      End With
    End If
    'Attempt to load the XML document; if there is an error there is no reason to continue
    Dim xmlCrashDocument As XmlDocument = New XmlDocument()
    ' With no resolver, Load does not fetch external DTDs or entities referenced by the file.
    xmlCrashDocument.XmlResolver = Nothing
    Try
      xmlCrashDocument.Load(fileSpec)
    Catch ex As Exception
      ' A parse failure marks the file unloadable, writes the reason to the transmission log and,
      ' with CAS2, posts a result row; all later steps are skipped because booDocumentIsNotValid
      ' is True.
      booDocumentIsNotValid = True
      objDocumentProperties.UnableToLoadFile = True
      strTextForFileResults = vbCrLf & "Unable to load XML file: " & IO.Path.GetFileName(fileSpec) & ". Either it does not conform to the expected XML schema or it is damaged. "
      Logger.WriteToTextFile(IO.Path.Combine(IO.Path.GetDirectoryName(fileSpec), "TransmissionHistory.txt"), strTextForFileResults)
      Logger.WriteMessageToLog(strLogFilespec, "Unable to load XML file: " & fileSpec & ". Either it does not conform to the expected XML schema or it is damaged. ", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
      If HasCAS2Database Then
        With objDocumentProperties
          CAS2Controller.PostCrashReportResults(.DocumentID, .CountOfValidationErrors, .CountOfValidationWarnings, strTextForFileResults)
        End With
      End If
    End Try

    Dim blnCaseIsFatal As Boolean = False
    If Not booDocumentIsNotValid Then
      Try
        Dim navigator As XPathNavigator = xmlCrashDocument.CreateNavigator()
        ' The default namespace comes from the root's xmlns attribute; a root without one makes
        ' this throw, the Catch below logs it, and FixupXml is skipped.
        Dim namespaceXml = xmlCrashDocument.DocumentElement.Attributes("xmlns").Value
        navigator.MoveToRoot()
        ' Only the first CrashSeverity and first PoliceCaseStatus are checked: "K" with "O" sets
        ' blnCaseIsFatal, which skips schema validation and is passed to the edit rules.
        If navigator.MoveToFollowing("CrashSeverity", namespaceXml) Then
          If Not String.IsNullOrEmpty(navigator.Value) AndAlso navigator.Value.Equals("K") Then
            navigator.MoveToRoot()
            If navigator.MoveToFollowing("PoliceCaseStatus", namespaceXml) Then
              If Not String.IsNullOrEmpty(navigator.Value) AndAlso navigator.Value.Equals("O") Then
                blnCaseIsFatal = True
              End If
            End If
          End If
        End If
        ' Runs on the in-memory document before schema validation and deserialization, so both see
        ' the patched values; the file on disk is unchanged.
        FixupXml(navigator, namespaceXml)
      Catch ex As Exception
        ' A failure here is logged but does not stop processing; schema validation still runs on
        ' whatever state the document reached.
        Dim strMessage As String = "Unable to parse file " & IO.Path.GetFileName(fileSpec) & vbNewLine & ex.StackTrace
        Debug.Print(strMessage)
        WriteConsoleLine(strMessage)
        Logger.WriteMessageToLog(Logger.LogFileSpec, strMessage, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
      End Try

      If Not blnCaseIsFatal Then
        'Validate by xml schema
        StageOfProcessing = StagesOfProcessing.ValidatingAgainstSchema
        Dim secondsOfSleepForSchemaValidation As Single = CurrentConfiguration.SecondsOfSleepForSchemaValidation
        ' The XSD is looked for beside the running assembly, not in the data folder.
        Dim localXsdFilespec As String = IO.Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location), CurrentConfiguration.SchemaFileName)
        Dim objValidator As New CrashValidator.SchemaValidator()
        Dim SchemaValidationReturn As CrashValidator.SchemaValidator.SchemaValidationResults = objValidator.ValidateSchema(xmlCrashDocument, SchemaNamespace, localXsdFilespec, secondsOfSleepForSchemaValidation)
        mblnSchemaValidationErrorsWereRaised = SchemaValidationReturn.SchemaValidationErrorsWereRaised
        mblnSchemaValidationWarningsWereRaised = SchemaValidationReturn.SchemaValidationWarningsWereRaised
        mstrViolationDetails = SchemaValidationReturn.ViolationDetails
        ' Only errors make the document schema-invalid; warnings are recorded but do not.
        objDocumentProperties.IsValidAgainstSchema = Not mblnSchemaValidationErrorsWereRaised
        If Not objDocumentProperties.IsValidAgainstSchema Then
          strTextForFileResults = IO.Path.GetFileName(fileSpec) & " does not conform to the required schema." & IIf(mstrViolationDetails.Length <> 0, ": " & mstrViolationDetails & vbNewLine, ".")
        Else
          strTextForFileResults = IO.Path.GetFileName(fileSpec) & " conforms to the required schema."
        End If
      Else
        'Skip validation for open fatal case
      End If
    End If

    'Store the outcomes of schema validation into the data warehouse
    Dim intCaseNumberInCAS2 As Integer = 0
    Dim intReturnValue As Integer = 0
    ' A schema-invalid result is posted here because the business-rule block below will not run
    ' for it.
    If Not objDocumentProperties.IsValidAgainstSchema Then
      If HasCAS2Database Then
        With objDocumentProperties
          intReturnValue = CInt(CAS2Controller.PostCrashReportResults(.DocumentID, .CountOfValidationErrors, .CountOfValidationWarnings, strTextForFileResults))
        End With
      End If
    End If

    'Validate in accordance with the business rules
    If Not booDocumentIsNotValid And objDocumentProperties.IsValidAgainstSchema Then
      StageOfProcessing = StagesOfProcessing.ValidatingAgainstBusinessRules
      Dim subnodeIndex As Integer = 0
      Dim strTechnicalEmailAddresses As String = ""

      Logger.WriteMessageToLog(strLogFilespec, "Found " & xmlCrashDocument.DocumentElement.ChildNodes.Count.ToString & " Nodes", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)


      Try
        Dim xmlNsManager As XmlNamespaceManager = New XmlNamespaceManager(xmlCrashDocument.NameTable)
        ' XPath needs a prefix bound to the schema namespace to match elements in a default
        ' namespace; most queries try the prefixed form and fall back to the unprefixed one.
        xmlNsManager.AddNamespace("dot", SchemaNamespace)
        ' The root's first child is treated as the preamble holding originator, statistics and
        ' options.
        Dim xmlFirstNode As XmlNode = xmlCrashDocument.DocumentElement.FirstChild
        If xmlFirstNode IsNot Nothing Then
          'Capture the transmitter ID
          Dim xmlSubNode As XmlNode = xmlFirstNode.SelectSingleNode("dot:DocumentOriginator/dot:TransmitterID", xmlNsManager)
          If xmlSubNode Is Nothing Then xmlSubNode = xmlFirstNode.SelectSingleNode("DocumentOriginator/TransmitterID", xmlNsManager)
          If xmlSubNode IsNot Nothing Then
            objDocumentProperties.TransmitterID = xmlSubNode.InnerText
            Logger.WriteMessageToLog(strLogFilespec, "TransmitterID: " & objDocumentProperties.TransmitterID.ToString, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
          End If
          'Indicate whether the document options are valid
          strTechnicalEmailAddresses = ""
          Dim xmlSubNodeList As XmlNodeList = xmlFirstNode.SelectNodes("dot:DocumentOriginator/dot:TransmitterEmailAddress", xmlNsManager)
          If xmlSubNodeList Is Nothing Then xmlSubNodeList = xmlFirstNode.SelectNodes("DocumentOriginator/TransmitterEmailAddress", xmlNsManager)
          If xmlSubNodeList IsNot Nothing Then
            subnodeIndex = 0
            For Each xmlSubNode In xmlSubNodeList
              ' At most nine addresses are kept, in slots 0 to 8; a tenth and later ones are
              ' ignored. They are also joined with ";" for the log line.
              If subnodeIndex > 8 Then Exit For
              objDocumentProperties(subnodeIndex) = xmlSubNode.InnerText
              strTechnicalEmailAddresses += IIf(strTechnicalEmailAddresses.Trim.Length <> 0, ";", "") & objDocumentProperties(subnodeIndex)
              subnodeIndex += 1
            Next
            Logger.WriteMessageToLog(strLogFilespec, "TechnicalContactEmailAddresses: " & strTechnicalEmailAddresses, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
          End If
          ' Here the unprefixed query is tried first and the 'dot' one second.
          xmlSubNode = xmlFirstNode.SelectSingleNode("DocumentStatistics", xmlNsManager)
          If xmlSubNode Is Nothing Then xmlSubNode = xmlFirstNode.SelectSingleNode("dot:DocumentStatistics", xmlNsManager)
          If xmlSubNode IsNot Nothing Then
            ' A missing DateTimeDocumentGenerated or CountOfCasesInDocument attribute, or text
            ' CDate or CInt cannot convert, throws into the Catch below and marks a processing
            ' exception.
            objDocumentProperties.DocumentGenerationDate = CDate(xmlSubNode.Attributes("DateTimeDocumentGenerated").InnerText)
            objDocumentProperties.CountOfCasesInDocumentReported = CInt(xmlSubNode.Attributes("CountOfCasesInDocument").InnerText)
            Logger.WriteMessageToLog(strLogFilespec, "DateTimeDocumentGenerated: " & objDocumentProperties.DocumentGenerationDate.ToShortDateString, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
            Logger.WriteMessageToLog(strLogFilespec, "CountOfCasesInDocument: " & objDocumentProperties.CountOfCasesInDocumentReported.ToString, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
          End If

          xmlSubNode = xmlFirstNode.SelectSingleNode("DocumentOptions", xmlNsManager)
          If xmlSubNode Is Nothing Then xmlSubNode = xmlFirstNode.SelectSingleNode("dot:DocumentOptions", xmlNsManager)


          If xmlSubNode IsNot Nothing Then
            'Capture the document options
            If xmlSubNode.HasChildNodes Then
              For Each xnDocOption As XmlNode In xmlSubNode
                ' Options are matched on the exact element Name; any other option element is
                ' ignored.
                Select Case xnDocOption.Name
                  Case "TestCaseIndicator"
                    ' CBool accepts "true", "false" or numeric text; the result is later tested
                    ' against -1, which is VB's numeric value for True.
                    If Not String.IsNullOrEmpty(xnDocOption.InnerText) Then objDocumentProperties.TestCaseIndicator = CBool(xnDocOption.InnerText)
                    Logger.WriteMessageToLog(strLogFilespec, "TestCaseIndicator: " & xnDocOption.InnerText, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
                  Case "OtherIndicators"
                    If Not String.IsNullOrEmpty(xnDocOption.InnerText) Then objDocumentProperties.OtherIndicators = CInt(xnDocOption.InnerText)
                    Logger.WriteMessageToLog(strLogFilespec, "OtherIndicators: " & xnDocOption.InnerText, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
                End Select
              Next xnDocOption
            Else
              Logger.WriteMessageToLog(strLogFilespec, "No document options found.", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
            End If
          End If

          Dim crashDocument As Crashes = New Crashes
          ' Deserializes the patched XmlDocument, not the file; it returns True or throws, and a
          ' throw lands in the Catch below.
          If PopulateCollectionOfCrashesFromFile(crashDocument, fileSpec, xmlCrashDocument) Then
            'Populate document properties
            Dim strVendorSpecific As String = String.Empty
            ' VendorSpecific items are joined with no separator, e.g. {"A","B"} becomes "AB".
            If crashDocument IsNot Nothing AndAlso crashDocument.Preamble IsNot Nothing AndAlso crashDocument.Preamble.DocumentOptions IsNot Nothing AndAlso crashDocument.Preamble.DocumentOptions.VendorSpecific IsNot Nothing Then
              For Each strVendorSpecificItem In crashDocument.Preamble.DocumentOptions.VendorSpecific
                strVendorSpecific += strVendorSpecificItem
              Next strVendorSpecificItem
            End If
            ' Counts are reset so they reflect edit-rule results only;
            ' CountOfCasesInDocumentActual then counts non-null crash elements.
            With objDocumentProperties
              .CountOfCasesInDocumentActual = 0
              .CountOfValidationErrors = 0
              .CountOfValidationWarnings = 0
              .VendorSpecific = strVendorSpecific
            End With

            Dim strCrashesTextReport As String = ""
            For Each crashRecord In crashDocument.Crash
              If crashRecord Is Nothing Then
              Else
                ' These run before validation and change the crash object: commercial vehicles
                ' absorb matching motor vehicles, and vehicle and person lists are gathered. A
                ' non-numeric unit number or person ID throws from CInt.
                InitializeCommercialVehicles(crashRecord)
                InitializeVehicles(crashRecord)
                InitializePersons(crashRecord)

                'Initialize fields and properties in preparation for processing a crash report
                strCrashesTextReport = ""

                'Initialize the law enforcement agency
                objDocumentProperties.CountOfCasesInDocumentActual += 1
                ' The folder's agency code overrides whatever agency the file states, so cases are
                ' attributed to the folder they arrived in.
                If Not String.IsNullOrEmpty(strAgencyCode) Then crashRecord.CaseSummary.LawEnforcementSummary.SourceOfInformation = strAgencyCode

                'Perform edit rule validations
                Dim objValidationRules As CrashValidator.EditRulesValidator = New EditRulesValidator
                ' A new validator per crash; the fatal flag is passed through to the rules.
                Dim objEditRulesReturn As EditRulesValidator.EditRuleValidationResults = objValidationRules.ApplyValidationRulesToCrashReport(crashRecord, blnCaseIsFatal)
                If objDocumentProperties.TestCaseIndicator = -1 Then strCrashesTextReport += "[This is a Test Case]" & vbCrLf
                strCrashesTextReport = strCrashesTextReport & objEditRulesReturn.CaseSummaryText & vbNewLine
                ' A crash with any error is rejected and its errors added to the document total;
                ' otherwise it is accepted. Warnings are added either way.
                If objEditRulesReturn.CountOfErrors > 0 Then
                  objDocumentProperties.CountOfCasesRejected += 1
                  objDocumentProperties.CountOfValidationErrors += objEditRulesReturn.CountOfErrors
                  strCrashesTextReport = strCrashesTextReport & " REJECTED ########## ########## ########## ########## ########## ##########" & vbNewLine & vbNewLine & objEditRulesReturn.CountOfErrors.ToString & " Validation Error(s)"
                  strCrashesTextReport += objEditRulesReturn.ErrorText
                Else
                  objDocumentProperties.CountOfCasesAccepted += 1
                  strCrashesTextReport = strCrashesTextReport & " ACCEPTED" & vbNewLine & vbNewLine & objEditRulesReturn.CountOfErrors.ToString & " Validation Error(s)"
                End If
                objDocumentProperties.CountOfValidationWarnings += objEditRulesReturn.CountOfWarnings
                ' HasTemporaryWarning is sticky: once any crash reports one, it stays True for the
                ' document and triggers the email.
                If Not objDocumentProperties.HasTemporaryWarning Then objDocumentProperties.HasTemporaryWarning = objEditRulesReturn.HasTemporaryWarning
                strCrashesTextReport = strCrashesTextReport & vbNewLine & vbNewLine & objEditRulesReturn.CountOfWarnings.ToString & " Validation Warning(s)"
                If objEditRulesReturn.CountOfWarnings > 0 Then strCrashesTextReport = strCrashesTextReport & vbNewLine & IIf(objEditRulesReturn.WarningText.Trim.Length <> 0, objEditRulesReturn.WarningText.Trim & vbNewLine, "")

                If blnCaseIsFatal Then
                  Logger.WriteMessageToLog(strLogFilespec, "Skipping validations for open fatal case", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
                End If

                ' Each crash posts the running document totals with this crash's own report text;
                ' the returned value is kept for the CAS2 case posting and the exception handler.
                If HasCAS2Database Then
                  With objDocumentProperties
                    intReturnValue = CInt(CAS2Controller.PostCrashReportResults(.DocumentID, .CountOfValidationErrors, .CountOfValidationWarnings, strCrashesTextReport))
                  End With
                End If
                strTextForFileResults = strTextForFileResults & vbCrLf & vbCrLf & "-------------------------------------------------" & vbCrLf & strCrashesTextReport  'Add the case summary text results to the text results' buffer

                'If the crash report passes all validation checks then insert it into the database(s)
                If objEditRulesReturn.CountOfErrors = 0 Then
                  'At this time we support the same policy--insert only if there were no error conditions raised
                  Dim intDotCaseNumberInCAS1 As Integer = 0
                  ' CAS1 is posted with case number 0 and returns the new number, which is passed
                  ' to CAS2 and used in the property-damage email.
                  If HasCAS1Database Then intDotCaseNumberInCAS1 = CAS1Controller.PostCase(intDotCaseNumberInCAS1, crashRecord) 'Sets the CAS 1 case number to zero so that records are posted into the CAS 1 database (if it exists)
                  If HasCAS2Database Then
                    ' intCaseNumberInCAS2 carries over between crashes in one file: each call
                    ' receives the previous crash's CAS2 number (0 for the first) and the result
                    ' row returned by PostCrashReportResults.
                    intCaseNumberInCAS2 = CAS2Controller.PostCase(intCaseNumberInCAS2, intReturnValue, intDotCaseNumberInCAS1, crashRecord)
                    CAS2Controller.MergeDuplicateCrash(intCaseNumberInCAS2)
                  End If
                  ' Runs even without CAS1, in which case the case number in any email is 0.
                  CheckForDOTPropertyDamage(crashRecord, intDotCaseNumberInCAS1)

                  'Record the correspondence between the CAS1 and CAS2 case numbers in the log file
                  strTextForFileResults = strTextForFileResults & vbCrLf & "DOT Case Number: " & CStr(intDotCaseNumberInCAS1) & vbCrLf
                End If 'objEditRulesReturn.CountOfErrors = 0

              End If
            Next crashRecord
          End If 'PopulateCollectionOfCrashesFromFile(crashDocument, fileSpec)

        End If 'If xmlFirstNode IsNot Nothing
      Catch ex As Exception
        ' Any failure in business-rule processing lands here. With CAS2 and a DocumentID, the
        ' message is appended to the existing result row when one was posted (intReturnValue > 0)
        ' or posted as a new row otherwise. The flags below set ProcessingException and a True
        ' return.
        Dim strMessage As String = "Exception thrown in ProcessOneFile: " & ex.Message
        Debug.Print(strMessage)
        WriteConsoleLine(strMessage)
        Logger.WriteMessageToLog(Logger.LogFileSpec, strMessage, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
        strTextForFileResults += vbNewLine & strMessage & vbNewLine
        If objDocumentProperties.DocumentID > 0 AndAlso HasCAS2Database Then
          If intReturnValue > 0 Then
            CAS2Controller.AppendProcessingMessage(objDocumentProperties.DocumentID, intReturnValue, vbNewLine & vbNewLine & strMessage & vbNewLine)
          Else
            With objDocumentProperties
              intReturnValue = CInt(CAS2Controller.PostCrashReportResults(.DocumentID, .CountOfValidationErrors, .CountOfValidationWarnings, strTextForFileResults))
            End With
          End If
        End If
        objDocumentProperties.ProcessingException = True
        booDocumentIsNotValid = True
      End Try
    End If

    ' The accumulated results go to the per-file log once, at the end.
    Logger.WriteMessageToLog(strLogFilespec, strTextForFileResults & vbNewLine, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
    Return booDocumentIsNotValid
  End Function

  ''' <summary>
  ''' Edits the document through the navigator so common submission variations pass validation and
  ''' deserialization. Each block returns to the root because MoveToFollowing only searches forward
  ''' in document order; without the reset a block would start where the previous one stopped and
  ''' miss earlier elements. Elements match by local name in namespace ns only.
  ''' </summary>
  Private Sub FixupXml(ByVal nav As XPathNavigator, ByVal ns As String)
    nav.MoveToRoot()
    While nav.MoveToFollowing("ApprovalDate", ns)
      'Note that Value for empty Node is Nothing
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
          AndAlso Not String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        ' An empty ApprovalDate carrying xsi:nil is rewritten without that attribute; the next
        ' pass then gives it a value.
        nav.OuterXml = "<ApprovalDate/>"
      End If
    End While
    nav.MoveToRoot()
    While nav.MoveToFollowing("ApprovalDate", ns)
      If String.IsNullOrEmpty(nav.Value) Then
        ' Every still-empty ApprovalDate receives the same constant date-time value.
        nav.SetValue("2013-07-15T00:00:00")
      End If
    End While
    nav.MoveToRoot()
    While nav.MoveToFollowing("CrashReportSubmissionDate", ns)
      If String.IsNullOrEmpty(nav.Value) Then
        ' An empty CrashReportSubmissionDate gets the current local time in the sortable "s"
        ' pattern, yyyy-MM-ddTHH:mm:ss.
        nav.SetValue(DateTime.Now.ToString("s"))
      End If
    End While

    nav.MoveToRoot()
    While nav.MoveToFollowing("CrashTime", ns)
      ' A value of five characters or fewer has seconds, fractional seconds and an offset
      ' appended, e.g. "14:30" becomes "14:30:00.0000000-04:00"; longer values are left alone.
      If Not String.IsNullOrEmpty(nav.Value) AndAlso nav.Value.Length <= 5 Then
        nav.SetValue(nav.Value + ":00.0000000-04:00")
      End If
    End While

    nav.MoveToRoot()
    While nav.MoveToFollowing("UnitType", ns)
      ' Listed two-digit codes with a leading zero are shortened, e.g. UnitType "02" becomes "2";
      ' any other value is left alone.
      If nav.Value = "02" Then
        nav.SetValue("2")
      End If
    End While
    nav.MoveToRoot()
    While nav.MoveToFollowing("SpeedingRelated", ns)
      If nav.Value = "01" Then
        nav.SetValue("1")
      End If
    End While
    nav.MoveToRoot()
    While nav.MoveToFollowing("ActionOrCircumstance", ns)
      If nav.Value = "09" Then
        nav.SetValue("9")
      End If
    End While
    nav.MoveToRoot()
    While nav.MoveToFollowing("TrafficwayOwnershipType", ns)
      If nav.Value = "01" Then
        nav.SetValue("1")
      ElseIf nav.Value = "02" Then
        nav.SetValue("2")
      End If
    End While
    nav.MoveToRoot()
    While nav.MoveToFollowing("IsCrashRelatedToAWorkZone", ns)
      If nav.Value = "01" Then
        nav.SetValue("1")
      ElseIf nav.Value = "02" Then
        nav.SetValue("2")
      End If
    End While
    nav.MoveToRoot()
    While nav.MoveToFollowing("SchoolBusRelated", ns)
      If nav.Value = "01" Then
        nav.SetValue("1")
      ElseIf nav.Value = "02" Then
        nav.SetValue("2")
      ElseIf nav.Value = "03" Then
        nav.SetValue("3")
      End If
    End While

    nav.MoveToRoot()
    ' Only the first CrashTownName and the first CrashTownID after it are checked. Spaces are
    ' removed before comparing, so "East Hartford" matches "EastHartford", and the ID is
    ' overwritten when it differs from the number paired with that name; unlisted towns keep their
    ' ID. CInt throws on a non-numeric ID.
    If nav.MoveToFollowing("CrashTownName", ns) Then
      If nav.Value IsNot Nothing AndAlso Not String.IsNullOrEmpty(nav.Value) Then
        ' The trimmed name is written back as well as used for matching.
        nav.SetValue(nav.Value.Trim())
        Dim sTownName = nav.Value.Replace(" ", "")
        If nav.MoveToFollowing("CrashTownID", ns) Then
          Dim iCurTownID As Integer = CInt(nav.Value)
          If sTownName.Equals("Eastford", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 39 Then
            nav.SetValue("39")
          ElseIf sTownName.Equals("EastGranby", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 40 Then
            nav.SetValue("40")
          ElseIf sTownName.Equals("EastHaddam", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 41 Then
            nav.SetValue("41")
          ElseIf sTownName.Equals("EastHampton", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 42 Then
            nav.SetValue("42")
          ElseIf sTownName.Equals("EastHartford", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 43 Then
            nav.SetValue("43")
          ElseIf sTownName.Equals("EastHaven", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 44 Then
            nav.SetValue("44")
          ElseIf sTownName.Equals("EastLyme", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 45 Then
            nav.SetValue("45")
          ElseIf sTownName.Equals("Easton", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 46 Then
            nav.SetValue("46")
          ElseIf sTownName.Equals("EastWindsor", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 47 Then
            nav.SetValue("47")
          ElseIf sTownName.Equals("Newington", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 94 Then
            nav.SetValue("94")
          ElseIf sTownName.Equals("NewLondon", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 95 Then
            nav.SetValue("95")
          ElseIf sTownName.Equals("NewMilford", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 96 Then
            nav.SetValue("96")
          ElseIf sTownName.Equals("Southbury", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 130 Then
            nav.SetValue("130")
          ElseIf sTownName.Equals("Southington", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 131 Then
            nav.SetValue("131")
          ElseIf sTownName.Equals("SouthWindsor", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 132 Then
            nav.SetValue("132")
          ElseIf sTownName.Equals("Westbrook", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 154 Then
            nav.SetValue("154")
          ElseIf sTownName.Equals("WestHartford", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 155 Then
            nav.SetValue("155")
          ElseIf sTownName.Equals("WestHaven", StringComparison.OrdinalIgnoreCase) And iCurTownID <> 156 Then
            nav.SetValue("156")
          End If
        End If
      End If
    End If

    nav.MoveToRoot()
    While nav.MoveToFollowing("Gender", ns)
      If nav.Value Is Nothing Or String.IsNullOrEmpty(nav.Value) Then
        ' An empty Gender element is replaced by one holding 99.
        nav.OuterXml = "<Gender>99</Gender>"
      End If
    End While

    nav.MoveToRoot()
    While nav.MoveToFollowing("NameOfPerson", ns)
      'Note: Value for empty Node is Nothing
      If nav.Value Is Nothing Or String.IsNullOrEmpty(nav.Value) Then
        ' An empty NameOfPerson is rewritten as an explicit start and end tag pair.
        nav.OuterXml = "<NameOfPerson></NameOfPerson>"
      End If
    End While

    nav.MoveToRoot()
    While nav.MoveToFollowing("WeatherCondition", ns)
      If nav.Value Is Nothing Or String.IsNullOrEmpty(nav.Value) Then
        nav.SetValue("88") '88=Unknown
      End If
    End While

    'Capture the workaround of inadmissible values for drivers licence and vehicle registration
    nav.MoveToRoot()
    ' In driver-license and trailer-plate state codes, PQ becomes QC and US becomes OT.
    While nav.MoveToFollowing("StateCode", ns)
      If nav.Value IsNot Nothing AndAlso nav.Value.Equals("PQ") Then
        nav.SetValue("QC")
      ElseIf nav.Value IsNot Nothing AndAlso nav.Value.Equals("US") Then
        nav.SetValue("OT")
      End If
    End While
    nav.MoveToRoot()
    While nav.MoveToFollowing("TrailerLicensePlateIssuingStateCode", ns)
      If nav.Value IsNot Nothing AndAlso nav.Value.Equals("PQ") Then
        nav.SetValue("QC")
      ElseIf nav.Value IsNot Nothing AndAlso nav.Value.Equals("US") Then
        nav.SetValue("OT")
      End If
    End While
    nav.MoveToRoot()
    While nav.MoveToFollowing("MotorVehicleRegistrationState", ns)
      '97 = "Apportioned"; 99 = Unknown
      If nav.Value IsNot Nothing Then
        ' For registration states, PQ becomes QC and the four listed values become XX; anything
        ' else is kept.
        If nav.Value.Equals("PQ") Then
          nav.SetValue("QC")
        ElseIf nav.Value.Equals("97") Or nav.Value IsNot Nothing AndAlso nav.Value.Equals("99") Or nav.Value IsNot Nothing AndAlso nav.Value.Equals("OT") Or nav.Value IsNot Nothing AndAlso nav.Value.Equals("US") Then
          nav.SetValue("XX") 'substitute XX for Not Applicable
        End If
      End If
    End While

    'Workaround for vehicle year 2 digits, correct if !><=50 then 20xx<=50<19xx
    nav.MoveToRoot()
    Dim iVYear As Integer
    While nav.MoveToFollowing("VehicleModelYear", ns)
      If Not String.IsNullOrEmpty(nav.Value) Then
        ' Two-digit years are expanded around 50: "7" becomes 2007, "49" becomes 2049, "50"
        ' becomes 1950, "99" becomes 1999; values of 100 or more, such as "2015", and non-numeric
        ' text are left unchanged.
        If Not Int32.TryParse(nav.Value, iVYear) Then Continue While
        If iVYear < 50 Then
          nav.SetValue(CStr(2000 + (iVYear)))
        ElseIf iVYear < 100 Then
          nav.SetValue(CStr(1900 + (iVYear)))
        End If
      End If
    End While

    'Workaround to give null Minoccurence=1 string type elements the nil value
    nav.MoveToRoot()
    ' An empty element with no children and no xsi:nil gets xsi:nil="true"; the same test repeats
    ' for each nillable string element below.
    While nav.MoveToFollowing("NameOfPropertyOwner", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While
    nav.MoveToRoot()
    While nav.MoveToFollowing("DescriptionOfDamage", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While
    nav.MoveToRoot()
    While nav.MoveToFollowing("NameOfRoadwayOnWhichVehicleWasTraveling", ns)
      ' An empty roadway name is marked nil only when its next sibling is VehicleWasNotOnRoadway
      ' with a true boolean value; otherwise the navigator stays on that sibling and the search
      ' continues from there.
      If String.IsNullOrEmpty(nav.Value) Then
        'Check for VehicleWasNotOnRoadway and add @xsi:nil if set
        nav.MoveToNext()
        'Note that Value for empty Node is Nothing
        If nav.Name = "VehicleWasNotOnRoadway" AndAlso nav.Value IsNot Nothing AndAlso nav.Value.Length > 0 Then
          If nav.ValueAsBoolean Then
            nav.MoveToPrevious()
            If Not nav.HasChildren _
            AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
              nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
            End If
          End If
        End If
      End If
    End While

    'Workaround for CountryName ust be a string containing only letters. and allow 1 Space between letters so " France" is an invalid value.
    nav.MoveToRoot()
    While nav.MoveToFollowing("CountryName", ns)
      If Not String.IsNullOrEmpty(nav.Value) Then
        ' Leading and trailing spaces are removed, e.g. " France" becomes "France".
        nav.SetValue(nav.Value.Trim())
      End If
    End While

    'Set the ViolationStatutes Nillable
    'Note that Value for empty Node is Nothing
    nav.MoveToRoot()
    While nav.MoveToFollowing("ViolationStatutes", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While
    'Set the IDOfRoadway Nillable
    nav.MoveToRoot()
    While nav.MoveToFollowing("IDOfRoadway", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While
    'Set the IDOfIntersectingRoadway Nillable
    nav.MoveToRoot()
    While nav.MoveToFollowing("IDOfIntersectingRoadway", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While
    'Set the VehicleIdentificationNumber Nillable
    nav.MoveToRoot()
    While nav.MoveToFollowing("VehicleIdentificationNumber", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While
    'Set the VehicleMake Nillable
    nav.MoveToRoot()
    While nav.MoveToFollowing("VehicleMake", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While
    'Set the VehicleModel Nillable
    nav.MoveToRoot()
    While nav.MoveToFollowing("VehicleModel", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While
    'Set the NameOfOwner Nillable
    nav.MoveToRoot()
    While nav.MoveToFollowing("NameOfOwner", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While
    'Set the MotorVehicleLicensePlateNumber Nillable
    nav.MoveToRoot()
    While nav.MoveToFollowing("MotorVehicleLicensePlateNumber", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While
    'Set the PolicyNumber Nillable
    nav.MoveToRoot()
    While nav.MoveToFollowing("PolicyNumber", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While
    'Set the LicenseNumber Nillable
    nav.MoveToRoot()
    While nav.MoveToFollowing("LicenseNumber", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While
    'Set NameOfIssuingInsuranceCompany Nillable
    nav.MoveToRoot()
    While nav.MoveToFollowing("NameOfIssuingInsuranceCompany", ns)
      If String.IsNullOrEmpty(nav.Value) AndAlso Not nav.HasChildren _
      AndAlso String.IsNullOrEmpty(nav.GetAttribute("nil", "http://www.w3.org/2001/XMLSchema-instance")) Then
        nav.CreateAttribute("xsi", "nil", "http://www.w3.org/2001/XMLSchema-instance", "true")
      End If
    End While

    'Reorder the Witness subdocument
    nav.MoveToRoot()
    ' Each Witness has all its WitnessStatementSource, then WitnessObservationVerification, then
    ' WitnessStatementType children removed and appended back in that order at its end. DeleteSelf
    ' leaves the navigator on the parent Witness, so each MoveToChild searches the same Witness
    ' again. Example: Info, Type, Source, Verification becomes Info, Source, Verification, Type.
    While nav.MoveToFollowing("Witness", ns)
      'Select all witnesses and collect their children occurences of WitnessStatementSource, WitnessObservationVerification and WitnessStatementType
      Dim node As XPathNavigator = nav
      Dim lstWitnessStatementSources As List(Of String) = New List(Of String)
      Do While nav.MoveToChild("WitnessStatementSource", ns)
        lstWitnessStatementSources.Add(nav.OuterXml)
        nav.DeleteSelf()
        nav.MoveTo(node)
      Loop
      Dim lstWitnessObservationVerifications As List(Of String) = New List(Of String)
      Do While nav.MoveToChild("WitnessObservationVerification", ns)
        lstWitnessObservationVerifications.Add(nav.OuterXml)
        nav.DeleteSelf()
        nav.MoveTo(node)
      Loop
      Dim lstWitnessStatementTypes As List(Of String) = New List(Of String)
      Do While nav.MoveToChild("WitnessStatementType", ns)
        lstWitnessStatementTypes.Add(nav.OuterXml)
        nav.DeleteSelf()
        nav.MoveTo(node)
      Loop
      For Each strWitnessStatementSource As String In lstWitnessStatementSources
        nav.AppendChild(strWitnessStatementSource)
      Next strWitnessStatementSource
      For Each strWitnessObservationVerification As String In lstWitnessObservationVerifications
        nav.AppendChild(strWitnessObservationVerification)
      Next strWitnessObservationVerification
      For Each strWitnessStatementType As String In lstWitnessStatementTypes
        nav.AppendChild(strWitnessStatementType)
      Next strWitnessStatementType
    End While
    nav.MoveToRoot()

    'Workaround for a required Diagram node is not present, per p.1 lines 3826 and 8569 (Reported beta errors 2013/10/31)
    'See nillable issue reported in <xs:sequence>, diagram is the 11th Element. Insert diagram after WereVehiclesMovedPriorToPoliceArrival or after Narrative. 
    'Capture the location after the narrative or the position of where the diagram would be.
    If Not nav.MoveToFollowing("Diagram", ns) Then
      ' The Diagram check covers the whole document once: when none exists, one empty Diagram is
      ' inserted before the first WereVehiclesMovedPriorToPoliceArrival, or before the first
      ' Narrative if that element is absent; with neither, nothing is added.
      If nav.MoveToFollowing("WereVehiclesMovedPriorToPoliceArrival", ns) Then
        nav.InsertBefore("<Diagram></Diagram>")
      ElseIf nav.MoveToFollowing("Narrative", ns) Then
        nav.InsertBefore("<Diagram></Diagram>")
      End If
    End If

    'Workaround for nillable damage areas.  9 elements in CircumferenceOfScale. DamagedAreas @maxOccurs = 4 @nillable=true
    nav.MoveToRoot()
    ' A VehicleDamage without a DamagedAreas child gets a nil DamagedAreas right after its
    ' InitialContactPoint; without InitialContactPoint nothing is added.
    While nav.MoveToFollowing("VehicleDamage", ns)
      If Not nav.MoveToChild("DamagedAreas", ns) Then
        If nav.MoveToChild("InitialContactPoint", ns) Then
          nav.InsertAfter("<DamagedAreas xsi:nil=""true""/>")
        End If
      End If
    End While

  End Sub

  ''' <summary>
  ''' Merges each motor vehicle into the commercial vehicle with the same unit number: the first
  ''' match receives the vehicle's information, registration, plate, body type, bus use and
  ''' insurance, and the motor vehicle is dropped. Unit 88 never links. Example: motor vehicles 1
  ''' and 2 with commercial vehicle 2 leave MotorVehicle holding only unit 1.
  ''' </summary>
  Private Sub InitializeCommercialVehicles(ByRef crash As CrashValidator.CrashesCrash)
    'Move data from first commercial vehicle occurence data if it has a valid unit number 
    If crash.MotorVehicle IsNot Nothing Then
      'Initialize the motor vehicles array
      Dim arrMotorVehicles As List(Of typeMotorVehicle) = New List(Of typeMotorVehicle)
      For Each vehicle In crash.MotorVehicle
        arrMotorVehicles.Add(vehicle)
        If vehicle IsNot Nothing Then
          If vehicle.VehicleInformation IsNot Nothing Then
            If vehicle.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing AndAlso Not String.IsNullOrEmpty(vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) Then
              ' CInt throws on a non-numeric UnitNumber, which ProcessOneFile records as a
              ' processing exception.
              Dim iUnitNumber = CInt(vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) 'Unit number
              'DON't allow 88 to link
              If iUnitNumber <> 88 Then
                If crash.CommercialVehicle IsNot Nothing Then
                  For Each cvehicle In crash.CommercialVehicle
                    If cvehicle IsNot Nothing AndAlso cvehicle.VehicleInformation IsNot Nothing AndAlso cvehicle.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing _
                        AndAlso Not String.IsNullOrEmpty(cvehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) AndAlso CInt(cvehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) = iUnitNumber Then
                      'Matching Unit numbers so Copy Commercial vehicle MotorVehicle information to copy the appropriate commercial vehicle that will be added to the array. 
                      cvehicle.VehicleInformation = vehicle.VehicleInformation
                      cvehicle.MotorVehicleRegistrationStateAndYear = vehicle.MotorVehicleRegistrationStateAndYear
                      cvehicle.MotorVehicleLicensePlateNumber = vehicle.MotorVehicleLicensePlateNumber
                      cvehicle.MotorVehicleRegistrationWasInvalid = vehicle.MotorVehicleRegistrationWasInvalid
                      cvehicle.MotorVehicleRegistrationPlateWasMissing = vehicle.MotorVehicleRegistrationPlateWasMissing
                      cvehicle.VehicleBodyType = vehicle.VehicleBodyType
                      cvehicle.BusUse = vehicle.BusUse
                      cvehicle.InsurancePolicy = vehicle.InsurancePolicy
                      'Remove the original Motor Vehicle array occurrence
                      arrMotorVehicles.Remove(vehicle)
                      Exit For
                    End If
                  Next cvehicle
                End If
              End If
            End If
          End If
        End If
      Next vehicle
      'if the motorvehicle array count changed then save the new array to crash.Motorvehicle
      If arrMotorVehicles.Count <> crash.MotorVehicle.Length Then
        'Save the array to crash.Motorvehicle
        crash.MotorVehicle = arrMotorVehicles.ToArray()
      End If
    End If
  End Sub


  ''' <summary>
  ''' Gathers the VehicleInformation of motor and commercial vehicles, and the bicycles, that have a
  ''' unit number other than 88, then sorts by UnitNumber as text, so "10" sorts before "2". CInt
  ''' throws on non-numeric unit numbers.
  ''' </summary>
  Private Sub InitializeVehicles(ByRef crash As CrashValidator.CrashesCrash)
    'Initialize the vehicle array
    Dim lstVehicles As List(Of typeVehicle) = New List(Of typeVehicle)()
    If crash.MotorVehicle IsNot Nothing Then
      For Each vehicle In crash.MotorVehicle
        If vehicle IsNot Nothing Then
          If vehicle.VehicleInformation IsNot Nothing Then
            If vehicle.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing AndAlso Not String.IsNullOrEmpty(vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) Then
              If CInt(vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) <> 88 Then lstVehicles.Add(vehicle.VehicleInformation)
            End If
          End If
        End If
      Next vehicle
    End If
    If crash.CommercialVehicle IsNot Nothing Then
      For Each cvehicle In crash.CommercialVehicle
        If cvehicle IsNot Nothing Then
          If cvehicle.VehicleInformation IsNot Nothing Then
            If cvehicle.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing AndAlso Not String.IsNullOrEmpty(cvehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) Then
              If CInt(cvehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) <> 88 Then lstVehicles.Add(cvehicle.VehicleInformation)
            End If
          End If
        End If
      Next cvehicle
    End If
    If crash.Bicycle IsNot Nothing Then
      For Each bikevehicle In crash.Bicycle
        If bikevehicle IsNot Nothing Then
          If bikevehicle.VehicleUnitTypeAndNumber IsNot Nothing AndAlso Not String.IsNullOrEmpty(bikevehicle.VehicleUnitTypeAndNumber.UnitNumber) Then
            'Add sorted bicycles to the list
            If CInt(bikevehicle.VehicleUnitTypeAndNumber.UnitNumber) <> 88 Then lstVehicles.Add(bikevehicle)
          End If
        End If
      Next
    End If
    'Sort the vehicle list
    lstVehicles.Sort(Function(x, y) x.VehicleUnitTypeAndNumber.UnitNumber.CompareTo(y.VehicleUnitTypeAndNumber.UnitNumber))
  End Sub

  ''' <summary>
  ''' Gathers the personal information of drivers, passengers, bus passengers, nonmotorists and
  ''' witnesses whose PersonID is set and not 88, then sorts by PersonID as text. CInt throws on a
  ''' non-numeric PersonID.
  ''' </summary>
  Private Sub InitializePersons(ByRef crash As CrashValidator.CrashesCrash)
    Dim lstPersons As List(Of typePerson) = New List(Of typePerson)()

    If crash.Driver IsNot Nothing Then
      For Each driver In crash.Driver
        If driver IsNot Nothing Then
          If driver.MotoristPersonalInformation IsNot Nothing AndAlso Not String.IsNullOrEmpty(driver.MotoristPersonalInformation.PersonID) Then
            'Add sorted drivers to the list
            If CInt(driver.MotoristPersonalInformation.PersonID) <> 88 Then lstPersons.Add(driver.MotoristPersonalInformation)
          End If
        End If
      Next driver
    End If

    If crash.Passenger IsNot Nothing Then
      For ipassengerArrayIndex As Integer = 0 To crash.Passenger.Length - 1
        Dim driver = crash.Passenger(ipassengerArrayIndex)
        If driver IsNot Nothing Then
          If driver.MotoristPersonalInformation IsNot Nothing AndAlso Not String.IsNullOrEmpty(driver.MotoristPersonalInformation.PersonID) Then
            'Add sorted passengers to the list
            If CInt(driver.MotoristPersonalInformation.PersonID) <> 88 Then lstPersons.Add(driver.MotoristPersonalInformation)
          End If
        End If
      Next ipassengerArrayIndex
    End If

    If crash.BusPassenger IsNot Nothing Then
      For Each BusPassenger In crash.BusPassenger
        If BusPassenger IsNot Nothing Then
          If BusPassenger.MotoristPersonalInformation IsNot Nothing AndAlso Not String.IsNullOrEmpty(BusPassenger.MotoristPersonalInformation.PersonID) Then
            'Add sorted bus passengers to the list
            If CInt(BusPassenger.MotoristPersonalInformation.PersonID) <> 88 Then lstPersons.Add(BusPassenger.MotoristPersonalInformation)
          End If
        End If
      Next BusPassenger
    End If

    If crash.Nonmotorist IsNot Nothing Then
      For Each Nonmotorist In crash.Nonmotorist
        If Nonmotorist IsNot Nothing Then
          If Nonmotorist.NonmotoristPersonalInformation IsNot Nothing AndAlso Not String.IsNullOrEmpty(Nonmotorist.NonmotoristPersonalInformation.PersonID) Then
            'Add sorted nonmotorists to the list
            If CInt(Nonmotorist.NonmotoristPersonalInformation.PersonID) <> 88 Then lstPersons.Add(Nonmotorist.NonmotoristPersonalInformation)
          End If
        End If
      Next Nonmotorist
    End If

    If crash.Witness IsNot Nothing Then
      For Each Witness In crash.Witness
        If Witness IsNot Nothing Then
          If Witness.WitnessPersonalInformation IsNot Nothing AndAlso Not String.IsNullOrEmpty(Witness.WitnessPersonalInformation.PersonID) Then
            'Add sorted witnesses to the list
            If CInt(Witness.WitnessPersonalInformation.PersonID) <> 88 Then lstPersons.Add(Witness.WitnessPersonalInformation)
          End If
        End If
      Next Witness
    End If
    'Sort the person list
    lstPersons.Sort(Function(x, y) x.PersonID.CompareTo(y.PersonID))
  End Sub

  ''' <summary>
  ''' Case-insensitive lookup of the folder's agency ID, e.g. "Town01" matches a row "TOWN01"; the
  ''' first matching row wins, and an empty string is returned when FolderInfo is unavailable or
  ''' nothing matches.
  ''' </summary>
  Public Function AgencyForFolder(ByVal Foldername As String) As String
    Dim strLawEnforcementAgencyID As String = ""
    If FolderInfo IsNot Nothing AndAlso FolderInfo.IsInitialized AndAlso FolderInfo.Tables.Count > 0 Then
      Dim intFolderIndex As Integer
      'Order of the following steps must be preserved since the foldername may not be standardized
      For intFolderIndex = 0 To FolderInfo.Tables(0).Rows.Count - 1
        If FolderInfo.Tables(0).Rows(intFolderIndex).Item("Foldername").ToString.ToLower = Foldername.ToLower Then
          strLawEnforcementAgencyID = FolderInfo.Tables(0).Rows(intFolderIndex).Item("LawEnforcementAgencyID").ToString
          Exit For
        End If
      Next intFolderIndex
    End If
    Return strLawEnforcementAgencyID
  End Function

  ''' <summary>
  ''' Builds SFTP options from configuration on port 22 unless options are passed in, opens the
  ''' session with optional debug and session logs in the local data folder, and returns it. Any
  ''' exception is logged, the session disposed and Nothing returned, so callers must expect a
  ''' missing session.
  ''' </summary>
  Private Function OpenWinSCPSession(Optional ByRef SessionOptions As WinSCP.SessionOptions = Nothing) As WinSCP.Session
    Dim iRetryCounter As Integer
    Dim iLoopTimeoutCounter As Long
    Dim sessionoptions1 As Object
    OpenWinSCPSession = New WinSCP.Session
    Try
      StageOfProcessing = StagesOfProcessing.OpeningSession
      If SessionOptions Is Nothing Then
        sessionoptions1 = New WinSCP.SessionOptions
        With sessionoptions1
          .Protocol = WinSCP.Protocol.Sftp
          .HostName = CurrentConfiguration.FTPHostName
          .UserName = CurrentConfiguration.FTPUserName
          .Password = CurrentConfiguration.FTPPassword
          ' With UseFTPHostKey off no fingerprint is set and the session accepts whatever host key
          ' the server presents.
          If CurrentConfiguration.UseFTPHostKey Then
            .SshHostKeyFingerprint = CurrentConfiguration.SshHostKeyFingerprint
          Else
            .SshHostKeyFingerprint = Nothing
            .GiveUpSecurityAndAcceptAnySshHostKey = True
          End If
          .PortNumber = 22
        End With
      Else
        sessionoptions1 = SessionOptions
      End If
      With OpenWinSCPSession
        ' An empty path turns the corresponding session log off.
        If CurrentConfiguration.UseWinSCPDebugLog Then
          .DebugLogPath = CurrentConfiguration.LocalDataFolder & "\" & CurrentConfiguration.WinSCPDebugLogFilename
        Else
          .DebugLogPath = ""
        End If
        If CurrentConfiguration.UseWinSCPSessionLog Then
          .SessionLogPath = CurrentConfiguration.LocalDataFolder & "\" & CurrentConfiguration.WinSCPSessionLogFilename
        Else
          .SessionLogPath = ""
        End If

        .Open(sessionoptions1)
        iRetryCounter = 0
        iLoopTimeoutCounter = 0
        If Not .Opened And iRetryCounter < 5 Then
          iRetryCounter += 1
          Do Until .Opened
            If Threading.Interlocked.Increment(iLoopTimeoutCounter) Mod 100 = 0 Then
              System.Threading.Thread.Sleep(0)
            Else
              Threading.Thread.SpinWait(100 * iRetryCounter)
            End If
          Loop
        End If
        If iRetryCounter >= 5 And Not .Opened Then Throw New Exception("Unable to start sFTP session.")
        StageOfProcessing = StagesOfProcessing.SessionOpened
      End With

    Catch ex As WinSCP.SessionException
      Dim strMessage As String = "Session exception thrown in OpenWinSCPSession: " & ex.Message.ToString
      Debug.Print(strMessage)
      WriteConsoleLine(strMessage)
      Logger.WriteMessageToLog(Logger.LogFileSpec, strMessage, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
      Try : OpenWinSCPSession.Dispose() : Catch exDispose As Exception : End Try
      OpenWinSCPSession = Nothing
    Catch ex As Exception
      Dim strMessage As String = "Exception thrown in OpenWinSCPSession: " & ex.Message.ToString
      Debug.Print(strMessage)
      WriteConsoleLine(strMessage)
      Logger.WriteMessageToLog(Logger.LogFileSpec, strMessage, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
      Try : OpenWinSCPSession.Dispose() : Catch exDispose As Exception : End Try
      OpenWinSCPSession = Nothing
    Finally
      sessionoptions1 = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Returns 0 when it completes and -1 when disposing throws; the field is cleared either way. A
  ''' session that is no longer open is dropped without Dispose.
  ''' </summary>
  Private Function CloseWinSCPSession() As Long
    Dim lngCloseWinSCPSessionResult As Long = -1
    Try
      If _CurrentFTPSession IsNot Nothing Then
        Try
          If _CurrentFTPSession.Opened Then _CurrentFTPSession.Dispose()
        Finally
          _CurrentFTPSession = Nothing
          GC.Collect()
        End Try
      End If
      lngCloseWinSCPSessionResult = 0
    Catch ex As Exception
    End Try
    Return lngCloseWinSCPSessionResult
  End Function

  ''' <summary>
  ''' For each FolderInfo row, copies remote .xml files into the same-named local subfolder,
  ''' creating it when needed, and fetches TransmissionHistory.txt when at least one .xml was found.
  ''' A missing remote folder or an error in one folder is reported on the console and the loop
  ''' moves on; any other failure is rethrown as a general exception that ends the run.
  ''' </summary>
  Private Function CopyFilesFromRemoteFolders(ByVal DataFolder As String, ByVal RemotePath As String) As Integer
    Dim strSubfolder As String
    Dim strLocalPath As String
    Dim strRemotePath As String
    Dim intReturnCode As Integer = -1
    strLocalPath = DataFolder.Trim()
    strRemotePath = RemotePath.Trim()

    If FolderInfo Is Nothing OrElse Not FolderInfo.IsInitialized OrElse FolderInfo.Tables.Count < 1 Then
      'This shouldn't happen: The agency-to-folder information should have been loaded beforehand
      Throw New Exception("Unable to reference folder information.")
    Else
      'Copy files from the various remote subfolders into their identically-named local subfolders
      Try
        StageOfProcessing = CrashReportReader.ImportBO.StagesOfProcessing.Synchronization
        Dim transferOptions1 As WinSCP.TransferOptions = New WinSCP.TransferOptions()
        Dim session1 As WinSCP.Session
        Dim infoMessage As String
        With transferOptions1
          .TransferMode = WinSCP.TransferMode.Automatic
          .PreserveTimestamp = True
        End With
        session1 = CurrentFTPSession
        Dim intFolderIndex As Integer = 0
        Do While intFolderIndex < FolderInfo.Tables(0).Rows.Count
          strSubfolder = CStr(FolderInfo.Tables(0).Rows(intFolderIndex).Item("FolderName"))
          'Copy xml files from each remote subfolder into their identically-named local subfolders
          WriteConsoleLine()
          ' FileExists is used on the folder path to test whether the remote subfolder exists.
          If CurrentFTPSession.FileExists(strRemotePath & "/" & strSubfolder) Then
            If Not Directory.Exists(strLocalPath & "\" & strSubfolder) Then Directory.CreateDirectory(strLocalPath & "\" & strSubfolder)
            'Get the list of files in the remote subfolder and copy files from the remote subfolder to the local repository (subfolder)
            Try
              Dim fileList As List(Of String) = GetXmlFileList(strRemotePath & "/" & strSubfolder)
              Dim fileCount As Integer = fileList.Count
              If fileCount = 0 Then
                infoMessage = fileCount & " files in " & strSubfolder
                WriteConsoleLine(infoMessage)
              Else
                ' At most 100 files per folder per run: with 250 remote files, the first 100
                ' listed are copied now and the rest are picked up on later runs, after processed
                ' files are removed from the server.
                Dim copyFileCount As Integer = Math.Min(fileList.Count, 100)
                infoMessage = fileCount & " files in " & strSubfolder & ", copying " & copyFileCount
                WriteConsoleLine(infoMessage)
                For i As Integer = 0 To copyFileCount - 1
                  Dim Filename As String = fileList(i)
                  infoMessage = "Copying " & (i + 1) & " of " & copyFileCount & ", " & Filename
                  WriteConsoleLine(infoMessage)
                  ' Files keep their remote timestamps, and the remote copies stay in place until
                  ' processing queues them for removal.
                  Dim copyResult As WinSCP.TransferOperationResult = CurrentFTPSession.GetFiles(strRemotePath & "/" & strSubfolder & "/" & Filename, strLocalPath & "\" & strSubfolder & "\", False, transferOptions1)
                Next
                If CurrentFTPSession.FileExists(strRemotePath & "/" & strSubfolder & "/TransmissionHistory.txt") Then
                  CurrentFTPSession.GetFiles(strRemotePath & "/" & strSubfolder & "/TransmissionHistory.txt", strLocalPath & "\" & strSubfolder & "\TransmissionHistory.txt", False, transferOptions1)
                End If
                WriteConsoleLine()
              End If
            Catch ex As Exception
              WriteConsoleLine("Exception reading directory " & strSubfolder & ": " & ex.Message)
            End Try
          Else
            infoMessage = "Folder " & strSubfolder & " not found on the server."
            WriteConsoleLine(infoMessage)
          End If
          intFolderIndex += 1
        Loop
        WriteConsoleLine(String.Empty)
        intReturnCode = 0
      Catch ex As Exception
        Dim strMessage As String = "Exception thrown in CopyFilesFromRemoteFolders: " & ex.Message
        Debug.Print(strMessage)
        WriteConsoleLine(strMessage)
        Logger.WriteMessageToLog(Logger.LogFileSpec, strMessage, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
        Throw New Exception("Unable to copy all the remote files onto the local host: Not all files may be processed.")
      Finally
        'Nothing
      End Try
    End If
    Return (intReturnCode)
  End Function

  ''' <summary>
  ''' Names of entries whose extension is .xml in any letter case, e.g. "A.XML" is included and
  ''' "a.xml.bak" is not.
  ''' </summary>
  Private Function GetXmlFileList(strRemoteFolder As String) As List(Of String)
    Dim lstXmlFiles As List(Of String) = New List(Of String)
    Dim directoryFiles = CurrentFTPSession.ListDirectory(strRemoteFolder)
    For Each remoteFile As WinSCP.RemoteFileInfo In directoryFiles.Files
      If IO.Path.GetExtension(remoteFile.Name).Equals(".xml", StringComparison.OrdinalIgnoreCase) Then
        lstXmlFiles.Add(remoteFile.Name)
      End If
    Next remoteFile
    Return lstXmlFiles
  End Function

  ''' <summary>
  ''' Reads the whole file as text and rethrows any error unchanged.
  ''' </summary>
  Private Function GetFileContents(ByVal FileName As String) As String
    Dim strmReader As TextReader
    Dim strContents As String

    Try
      strmReader = File.OpenText(FileName)
      strContents = strmReader.ReadToEnd()
      strmReader.Close()
      Return strContents
    Catch objException As Exception
      Throw
    End Try
  End Function

  ''' <summary>
  ''' Copies a remote file to a local path when the local copy is missing, when OverwriteNewer is
  ''' set, or when the remote last-write time is later. The Using block disposes the session passed
  ''' in once it finishes. Returns 0 on success or when nothing needed copying, and 1 after logging
  ''' an exception.
  ''' </summary>
  Private Function GetFileFromSFTP(ByRef Session As WinSCP.Session, ByVal RemoteFilespec As String, ByVal LocalFilespec As String, Optional ByVal OverwriteNewer As Boolean = False) As Integer
    Dim intReturnCode As Integer = 0
    Try
      Using (Session)
        If Session.FileExists(RemoteFilespec) Then
          Dim booCopyFromRemote As Boolean
          If Not File.Exists(LocalFilespec) Then
            'File exists on remote machine but not locally so make a local copy
            Logger.WriteMessageToLog("File " & RemoteFilespec & " exists, local backup " & LocalFilespec & " does not.", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
            booCopyFromRemote = True
          ElseIf OverwriteNewer Then
            'The local file is always overwritten by the remote file
            booCopyFromRemote = True
          Else
            'File exists both on the local and remote host, so compare the dates
            Dim dtmLastWriteTimeRemote As DateTime = Session.GetFileInfo(RemoteFilespec).LastWriteTime
            Dim dtmLastWriteTimeLocal As DateTime = File.GetLastWriteTime(LocalFilespec)
            If dtmLastWriteTimeRemote > dtmLastWriteTimeLocal Then
              Logger.WriteMessageToLog("File " & RemoteFilespec & " as well as local backup " & LocalFilespec & " exist, but remote file is newer (" & dtmLastWriteTimeRemote.ToString & ") than local backup (" & dtmLastWriteTimeLocal.ToString & ")", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
              booCopyFromRemote = True
            Else
              Logger.WriteMessageToLog("File " & RemoteFilespec & " as well as local backup " & LocalFilespec & " exist, but remote file is not newer (" & dtmLastWriteTimeRemote.ToString & ") than local backup (" & dtmLastWriteTimeLocal.ToString & ")", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
              booCopyFromRemote = False
            End If
          End If
          If (booCopyFromRemote) Then
            'First copy the remote file onto local file
            Session.GetFiles(RemoteFilespec, LocalFilespec).Check()
            Logger.WriteMessageToLog("File " & RemoteFilespec & " copied to " & LocalFilespec, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
          End If
        Else
          Logger.WriteMessageToLog("File " & RemoteFilespec & " does not exist.", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
        End If
      End Using
      intReturnCode = 0
    Catch ex As Exception
      Logger.WriteMessageToLog(Logger.LogFileSpec, "Error in GetFileFromSFTP: " & ex.Message, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
      intReturnCode = 1
    End Try
    Return intReturnCode
  End Function

  ''' <summary>
  ''' Deserializes the already-loaded, patched document through an XmlNodeReader into the Crashes
  ''' object graph. It returns True on success; every failure is logged and rethrown as a general
  ''' exception whose message names the file, adding the inner message for type-load and
  ''' invalid-operation errors, since XmlSerializer wraps most content problems in
  ''' InvalidOperationException.
  ''' </summary>
  Private Function PopulateCollectionOfCrashesFromFile(ByRef CrashDocument As Crashes, ByVal CrashFilespec As String, ByVal xDoc As XmlDocument) As Boolean
    Dim blnReturnCode As Boolean = False
    Dim strMessage As String = ""

    Try
      Dim ser As XmlSerializer = New XmlSerializer(GetType(Crashes))
      Dim nodeReader As XmlReader = New XmlNodeReader(xDoc)
      CrashDocument = DirectCast(ser.Deserialize(nodeReader), Crashes)
      blnReturnCode = True
    Catch ex As System.TypeLoadException
      strMessage = "Unable to read XML file " & IO.Path.GetFileName(CrashFilespec) & " due to type load exception: " & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, String.Empty)
      Logger.WriteMessageToLog("Failure to deserialize the XML file: " & vbNewLine & ex.Message & vbNewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, String.Empty) & vbNewLine & ex.StackTrace, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
      Throw New System.Exception(strMessage)
    Catch ex As System.InvalidOperationException
      strMessage = "Unable to read XML file " & IO.Path.GetFileName(CrashFilespec) & " due to an invalid operation exception: " & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, String.Empty)
      Logger.WriteMessageToLog("Failure to deserialize the XML file: " & vbNewLine & ex.Message & vbNewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, String.Empty) & vbNewLine & ex.StackTrace, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
      Throw New System.Exception(strMessage)
    Catch ex As Exception
      strMessage = "Unable to read XML file " & IO.Path.GetFileName(CrashFilespec) & vbNewLine & ex.StackTrace
      Logger.WriteMessageToLog("Failure to deserialize the XML file: " & vbNewLine & ex.Message & vbNewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, String.Empty) & vbNewLine & ex.StackTrace, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
      Throw New System.Exception(strMessage)
    Finally
      'Nothing
    End Try
    Return blnReturnCode
  End Function


  ''' <summary>
  ''' Uploads one local file in ASCII mode, throws through Check when the upload fails, and logs
  ''' each file transferred.
  ''' </summary>
  Private Sub TransferFile(ByVal Session As WinSCP.Session, ByVal localFilespec As String, ByVal remoteFilespec As String, ByVal strFoldername As String)
    Dim transferOptions1 As WinSCP.TransferOptions
    transferOptions1 = New WinSCP.TransferOptions
    transferOptions1.TransferMode = WinSCP.TransferMode.Ascii
    Dim transferOperationResult1 As WinSCP.TransferOperationResult

    transferOperationResult1 = Session.PutFiles(localFilespec, remoteFilespec, False, transferOptions1)
    transferOperationResult1.Check()
    For Each transferEventArgs1 As WinSCP.TransferEventArgs In transferOperationResult1.Transfers
      Logger.WriteMessageToLog("Upload of " & transferEventArgs1.FileName & " to " & strFoldername & " succeeded", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
    Next transferEventArgs1
  End Sub

  Private Sub WriteConsoleLine()
    WriteConsoleLine(String.Empty)
  End Sub
  Private Sub WriteConsoleLine(ByVal msg As String)
    ' Prefixes local time on a 12-hour clock as "[MM/dd/yyyy hh:mm:ss AM/PM] text", then writes it
    ' to the console and the buffered log.
    msg = String.Format("[{0:MM/dd/yyyy hh:mm:ss tt}] {1}", DateTime.Now, msg)
    Console.WriteLine(msg)
    ConsoleLog.AppendLine(msg)
  End Sub

  ''' <summary>
  ''' Sends the buffered console log only when it is non-empty, the ConsoleLogEmailAddresses setting
  ''' has a value and the environment name is exactly "Prod"; addresses are comma-separated,
  ''' trimmed, lowercased and de-duplicated. Any failure to send is ignored.
  ''' </summary>
  Private Sub SendConsoleLogEmail()
    Dim strEmailAddresses As String = ConfigurationManager.AppSettings("ConsoleLogEmailAddresses")
    If ConsoleLog.Length > 0 AndAlso Not String.IsNullOrEmpty(strEmailAddresses) AndAlso _
            CurrentConfiguration.EnvironmentName.Equals("Prod") Then
      Try
        Dim dotmail As New DOTEmail()
        Dim lstEmailAddresses As List(Of String) = New List(Of String)()
        Dim arrBuffer = strEmailAddresses.Split(New Char() {","c})
        'Get the list of email addresses from the application configuration
        For Each strEmailAddress In arrBuffer
          strEmailAddress = strEmailAddress.Trim.ToLower
          If Not String.IsNullOrEmpty(strEmailAddress) AndAlso Not lstEmailAddresses.Contains(strEmailAddress) Then lstEmailAddresses.Add(strEmailAddress)
        Next

        ' Subject shows the instance start time and the number of files passed to ProcessOneFile.
        Dim strSubject As String = "Crash Report Reader Run: " & StartTime.ToString("MM/dd/yyyy hh:mm tt") & ", processed " & TotalCountOfFilesProcessed & " files"
        Dim strRecipientsList As String = String.Join(",", lstEmailAddresses)
        dotmail.Send(ConsoleLog.ToString, strSubject, strRecipientsList, "")
      Catch
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Collects matching property-damage entries from the motor vehicles, commercial vehicles and
  ''' bicycles of one accepted crash and sends a single notification only when at least one entry
  ''' matched. The body header carries the case number, crash date or "unknown", town, agency name
  ''' and case identifier.
  ''' </summary>
  Private Sub CheckForDOTPropertyDamage(ByVal crash As CrashValidator.CrashesCrash, ByVal iDOTCaseNumber As Integer)
    Dim sb As New System.Text.StringBuilder
    If Not crash.MotorVehicle Is Nothing Then
      For Each mv In crash.MotorVehicle
        If Not mv Is Nothing AndAlso Not mv.VehicleInformation Is Nothing Then
          sb.Append(CheckForDOTPropertyDamage(mv.VehicleInformation))
        End If
      Next
    End If
    If Not crash.CommercialVehicle Is Nothing Then
      For Each mv In crash.CommercialVehicle
        If Not mv Is Nothing AndAlso Not mv.VehicleInformation Is Nothing Then
          sb.Append(CheckForDOTPropertyDamage(mv.VehicleInformation))
        End If
      Next
    End If
    If Not crash.Bicycle Is Nothing Then
      For Each bike In crash.Bicycle
        If Not bike Is Nothing Then
          sb.Append(CheckForDOTPropertyDamage(bike))
        End If
      Next
    End If
    If sb.Length > 0 Then
      SendDOTPropertyEmail( _
          "EVTELOR Property Damage Notification", _
          "DOT Case Number: " & iDOTCaseNumber.ToString & vbCrLf & _
          "Date of Crash: " & If(crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue, crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.ToShortDateString, "unknown") & vbCrLf & _
          "Town: " & crash.CaseSummary.CrashSummary.CrashTownName.ToString & vbCrLf & _
          "Agency: " & GetLawEnforcementAgencyName(crash.CaseSummary.LawEnforcementSummary.SourceOfInformation) & vbCrLf & _
          "Case Identifier: " & crash.CaseSummary.CrashSummary.CaseIdentifier & vbCrLf & _
          "---------------------------------------------------------------------" & vbCrLf & vbCrLf & sb.ToString)
    End If
  End Sub

  ''' <summary>
  ''' Exact, case-sensitive match on LawEnforcementAgencyID in the contact table; returns Nothing
  ''' when there is no table or no match.
  ''' </summary>
  Private Function GetLawEnforcementAgencyName(ByVal agencyId As String) As String
    Dim oResult As String = Nothing
    If Not ContactInfo Is Nothing AndAlso Not ContactInfo.Tables Is Nothing AndAlso ContactInfo.Tables.Count > 0 Then
      For Each row As DataRow In ContactInfo.Tables(0).Rows
        If row("LawEnforcementAgencyID").Equals(agencyId) Then
          oResult = row("LawEnforcementAgencyName").ToString
          Exit For
        End If
      Next
    End If
    Return oResult
  End Function

  ''' <summary>
  ''' Skips vehicles without a unit number or with unit 88; for each property-damage entry whose
  ''' owner name or description passes IsDOTProperty, adds both texts followed by a blank line.
  ''' </summary>
  Private Function CheckForDOTPropertyDamage(ByVal vehicle As typeVehicle) As String
    Dim sResult As String = String.Empty
    If Not vehicle.VehicleUnitTypeAndNumber Is Nothing AndAlso _
            Not String.IsNullOrEmpty(vehicle.VehicleUnitTypeAndNumber.UnitNumber) AndAlso _
            CInt(vehicle.VehicleUnitTypeAndNumber.UnitNumber) <> 88 AndAlso _
            Not vehicle.PropertyDamage Is Nothing AndAlso _
            vehicle.PropertyDamage.Length > 0 Then
      For Each dmg In vehicle.PropertyDamage
        If Not dmg Is Nothing Then
          If IsDOTProperty(dmg.NameOfPropertyOwner) Or IsDOTProperty(dmg.DescriptionOfDamage) Then
            sResult += "Name of Property Owner: " + dmg.NameOfPropertyOwner + vbCrLf + _
                "Description of Damage: " + dmg.DescriptionOfDamage + vbCrLf + vbCrLf
          End If
        End If
      Next
    End If
    Return sResult
  End Function

  Private Function IsDOTProperty(ByVal str As String) As Boolean
    Dim isDOT As Boolean = False
    If Not String.IsNullOrEmpty(str) Then
      ' True for whole words DOT, EVTELOR or BRASANEX in any case, or text containing both "dep"
      ' and "trans" anywhere. Examples: "City DOT yard" matches, "dotted line" does not, and
      ' "Department of Transit" and "depot transfer" both match through the second rule. Empty or
      ' Nothing gives False.
      isDOT = (Regex.IsMatch(str, "\bDOT\b", RegexOptions.IgnoreCase) OrElse _
      Regex.IsMatch(str, "\bEVTELOR\b", RegexOptions.IgnoreCase) OrElse _
      Regex.IsMatch(str, "\bBRASANEX\b", RegexOptions.IgnoreCase)) OrElse _
      (str.IndexOf("dep", StringComparison.OrdinalIgnoreCase) > -1 AndAlso _
      str.IndexOf("trans", StringComparison.OrdinalIgnoreCase) > -1)
    End If
    Return isDOT
  End Function

  ''' <summary>
  ''' Same recipient handling and Prod-only rule as the console log email, using the
  ''' DOTPropertyEmailAddress setting; here a send failure is logged rather than ignored.
  ''' </summary>
  Private Sub SendDOTPropertyEmail(ByVal strSubject As String, ByVal strBody As String)
    Dim strEmailAddresses As String = ConfigurationManager.AppSettings("DOTPropertyEmailAddress")
    If Not String.IsNullOrEmpty(strEmailAddresses) AndAlso CurrentConfiguration.EnvironmentName.Equals("Prod") Then
      Try
        Dim dotmail As New DOTEmail()
        Dim lstEmailAddresses As List(Of String) = New List(Of String)()
        Dim arrBuffer = strEmailAddresses.Split(New Char() {","c})
        'Get the list of email addresses from the application configuration
        For Each strEmailAddress In arrBuffer
          strEmailAddress = strEmailAddress.Trim.ToLower
          If Not String.IsNullOrEmpty(strEmailAddress) AndAlso Not lstEmailAddresses.Contains(strEmailAddress) Then lstEmailAddresses.Add(strEmailAddress)
        Next

        Dim strRecipientsList As String = String.Join(",", lstEmailAddresses)
        dotmail.Send(strBody, strSubject, strRecipientsList, "")
      Catch ex As Exception
        Logger.WriteMessageToLog(Logger.LogFileSpec, "Exception thrown in SendDOTPropertyEmail: " & ex.Message, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Each resource is released in its own Try so one failure does not stop the rest. The completion
  ''' message is logged before the logger reference is dropped, after which Logger returns Nothing;
  ''' a second call finds every field already Nothing.
  ''' </summary>
  Public Sub Dispose() Implements IDisposable.Dispose
    Try
      mstrViolationDetails = Nothing
    Catch ex As Exception
    End Try
    Try
      Try
        If _CurrentFTPSession IsNot Nothing Then _CurrentFTPSession.Dispose()
      Catch ex As Exception
      End Try
    Finally
      _CurrentFTPSession = Nothing
    End Try
    Try
      Try
        If _ContactInfo IsNot Nothing Then
          _ContactInfo.Clear()
          _ContactInfo.Dispose()
        End If
      Catch ex As Exception
      End Try
    Finally
      _ContactInfo = Nothing
    End Try
    Try
      Try
        If _FolderInfo IsNot Nothing Then
          _FolderInfo.Clear()
          _FolderInfo.Dispose()
        End If
      Catch ex As Exception
      End Try
    Finally
      _FolderInfo = Nothing
    End Try
    Try
      Try
        If _Logger IsNot Nothing Then _Logger.WriteMessageToLog(_Logger.LogFileSpec, "Crash Report Reader completed.", Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
      Catch ex As Exception
      End Try
    Finally
      _Logger = Nothing
    End Try
    ' Prevents Finalize from running Dispose again after an explicit call.
    GC.SuppressFinalize(Me)
  End Sub

  Protected Overrides Sub Finalize()
    ' Falls back to Dispose when the object was never disposed explicitly; any exception is
    ' swallowed so finalization continues.
    Try : Me.Dispose() : Catch ex As Exception : End Try
    MyBase.Finalize()
  End Sub

  Public Sub New()
    Debug.Print("Instantiating ImportBO")
    ' The field initializer has already created the logger by the time this body runs, so the
    ' start message can be written here.
    Me.Logger.WriteMessageToLog(_Logger.LogFileSpec, "Crash Report Reader starting." & vbCrLf, Logger.LoggingDetailLevels.PrioritiesWarningAndInformationalMessages)
  End Sub
End Class
