Imports System
Imports System.IO
Imports System.IO.File
Imports System.Diagnostics

''' <summary>
''' Appends timestamped lines to cas.log beside the executable and can copy each line to a second
''' file. Every write failure in this class is swallowed, except in InsertTextInFile.
''' </summary>
Public Class Logger

    Public Enum LoggingDetailLevels
        None = 0
        PrioritiesOnly = 1
        PrioritiesAndWarnings = 2
        PrioritiesWarningAndInformationalMessages = 3
    End Enum

    '''-----------------------------------------------------------------------
    ''' READ-ONLY: LogFileSpec
    '''-----------------------------------------------------------------------
    Public ReadOnly Property LogFileSpec() As String
        Get

            Return (System.IO.Path.Combine( _
                   System.IO.Path.GetDirectoryName( _
                   System.Reflection.Assembly.GetExecutingAssembly().Location), "cas.log"))

        End Get
    End Property

    Public Sub WriteMessageToLog(ByVal Content As String, _
                                 Optional ByVal ShowAtLoggingDetailLevel As Integer = 2)
        ' Passing Nothing as the file writes the message to cas.log only.
        Me.WriteMessageToLog(Nothing, Content, ShowAtLoggingDetailLevel)
    End Sub
    Public Sub WriteMessageToLog(ByVal Filespec As String, _
                                 ByVal Content As String, _
                                 Optional ByVal ShowAtLoggingDetailLevel As Integer = 2)

        '-----------------------------------------------------------------------
        ' Only do the file write operation if the log level is high enough in
        ' the config file, else do nothing.
        '-----------------------------------------------------------------------
        If CurrentConfiguration.LoggingDetailLevel >= ShowAtLoggingDetailLevel Then
            ' If the file is locked or cannot be written, AppendAllText throws and the catch drops
            ' the message without affecting the caller.
            Try
                ' Build the full string
                Dim sByTs As String = "[" + Date.Now.ToString("yyyy-MM-dd HH:mm:ss") + "] " + _
                    Content + Environment.NewLine
                ' Try to create and write into the file so generic Access permission issues
                ' do not interfere with program operation  
                System.IO.File.AppendAllText(Me.LogFileSpec, sByTs)
                ' Skips the second write when it names the main log, so the line is not appended
                ' to cas.log twice.
                If (Not String.IsNullOrEmpty(Filespec) AndAlso _
                    Not Filespec.Equals(Me.LogFileSpec, StringComparison.OrdinalIgnoreCase)) Then
                    System.IO.File.AppendAllText(Filespec, sByTs)
                End If

            Catch ex As Exception

            End Try
        End If

    End Sub
    ''' <summary>
    ''' Appends Content plus a line break and creates the file if it is absent. Returns 0 on success
    ''' and -1 on any failure instead of throwing.
    ''' </summary>
    Public Function WriteToTextFile(ByVal Filespec As String, ByVal Content As String) As Long
        Dim retStreamWriter As StreamWriter

        Dim retLong As Long = 0
        Try
            retStreamWriter = System.IO.File.AppendText(Filespec)
            With retStreamWriter
                .WriteLine(Content)
                .Flush()
                .Close()
            End With

        Catch ex As Exception
            retLong = -1
        End Try
        Return (retLong)
    End Function

    ''' <summary>
    ''' Prepends Content as a new first line by copying the file into a temp file and back. Unlike
    ''' the other writers, failures while opening, reading or copying are not caught and reach the
    ''' caller.
    ''' </summary>
    Public Sub InsertTextInFile(ByVal Filespec As String, ByVal Content As String)
        ' The temp name is built from the file name alone, so the temp file is created in the
        ' process's current directory, not beside Filespec. For example, C:\logs\run.txt uses
        ' run.tmp.
        Dim retFilename As String = _
            System.IO.Path.GetFileNameWithoutExtension(Filespec) + ".tmp"
        ' Delete the .tmp file first

        Try
            If System.IO.File.Exists(retFilename) Then
                System.IO.File.Delete(retFilename)
            End If
        Catch ex As Exception

        End Try
        ' Delete the .tmp file first - end

        Using SW As New StreamWriter(retFilename)
        Using SR As New StreamReader(Filespec)

        '-----------------------------------------------------------------------
        ' Write the content at the beginning of the new tmp file
        '-----------------------------------------------------------------------
        SW.WriteLine(Content)

        ' Copy the original file to the new tmp file
        Do Until SR.EndOfStream
            ' Every line is rewritten with WriteLine, so the result always ends in a line break
            ' even if the original did not.
            SW.WriteLine(SR.ReadLine())
        Loop

        ' Close the open files
        SW.Close()
        ' Both files are closed first so the buffered temp content is flushed and neither open
        ' handle blocks File.Copy.
        SR.Close()
        End Using
        End Using
        '-----------------------------------------------------------------------
        ' Overwrite the original file with the tmp file
        '-----------------------------------------------------------------------
        System.IO.File.Copy(retFilename, Filespec, True)

        ' Delete the .tmp file again
        Try
            System.IO.File.Delete(retFilename)
        Catch ex As Exception

        End Try
        ' Delete the .tmp file again - end

    End Sub
    ''' <summary>
    ''' Creating an event source needs administrator rights, and SourceExists can also throw without
    ''' them. Any such failure drops the entry silently. Once created, the source stays registered
    ''' under the Application log.
    ''' </summary>
    Public Shared Sub WriteToEventLog(ByVal sEvent As String)
        Try
            Dim ApplicationName As String = "Crash Report Reader"
            Dim EventType As String = "Application"
            If Not System.Diagnostics.EventLog.SourceExists(ApplicationName) Then
                System.Diagnostics.EventLog.CreateEventSource(ApplicationName, _
                                                              EventType)
            End If
            System.Diagnostics.EventLog.WriteEntry(ApplicationName, sEvent)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Every new Logger deletes cas.log, so the file holds only what was logged since the latest
    ''' construction.
    ''' </summary>
    Public Sub New()
        Try

            System.IO.File.Delete(LogFileSpec)

        Catch ex As Exception

        End Try

        ' This is logged at the default level 2, so it appears only when LoggingDetailLevel is 2
        ' or more.
        Me.WriteMessageToLog("Environment: " + CurrentConfiguration.EnvironmentName)

    End Sub

End Class
