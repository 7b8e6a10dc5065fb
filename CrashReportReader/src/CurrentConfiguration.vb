' Exposes the application's settings as shared read-only properties, each of which goes back to
' ConfigurationManager's appSettings or connectionStrings on every access instead of storing a
' value. String settings come back as stored, or Nothing when the key is absent. Boolean, Integer
' and Single settings are converted inside a Try block whose empty Catch leaves False or 0, so a
' missing or malformed entry never throws to the caller. EnvironmentName picks which connection
' string entries are read, and Logger writes it out when it is constructed.
Imports System
Imports System.IO
Imports System.Reflection
Imports System.Configuration

Public NotInheritable Class CurrentConfiguration
    ''' <summary>
    ''' The private constructor keeps the class from being instantiated; every member is Shared.
    ''' </summary>
    Private Sub New()

    End Sub
    ''' <summary>
    ''' Returns Nothing when the key is absent. The connection string properties below then look up
    ''' a name ending in a bare underscore, because VB string concatenation treats Nothing as an
    ''' empty string.
    ''' </summary>
    Public Shared ReadOnly Property EnvironmentName() As String
        Get
            Return (ConfigurationManager.AppSettings("EnvironmentName"))
        End Get
    End Property
    Public Shared ReadOnly Property CAS1ConnectionString() As String
        Get
            Dim theString As String = Nothing
            ' The entry name is the fixed prefix plus the environment, so EnvironmentName "Test"
            ' looks up "CAS1ConnectionString_Test". Each environment therefore needs its own entry
            ' in connectionStrings.
            Dim theStringSetting As ConnectionStringSettings = _
                ConfigurationManager.ConnectionStrings( _
                "CAS1ConnectionString_" + CurrentConfiguration.EnvironmentName)
            ' The ConnectionStrings indexer yields Nothing for an unknown name, so a missing entry
            ' makes this property return Nothing rather than throw, and callers have to check for
            ' it.
            If theStringSetting IsNot Nothing Then
                theString = theStringSetting.ConnectionString
            End If
            Return (theString)
        End Get
    End Property
    Public Shared ReadOnly Property CAS2ConnectionString() As String
        Get
            Dim theString As String = Nothing
            ' Same lookup as CAS1ConnectionString with the CAS2 prefix, for example
            ' "CAS2ConnectionString_Test". The two names are looked up independently, so either
            ' can exist without the other.
            Dim theStringSetting As ConnectionStringSettings = _
                ConfigurationManager.ConnectionStrings( _
                "CAS2ConnectionString_" + CurrentConfiguration.EnvironmentName)
            If theStringSetting IsNot Nothing Then
                theString = theStringSetting.ConnectionString
            End If
            Return (theString)
        End Get
    End Property
    Public Shared ReadOnly Property FTPUserName() As String
        Get
            Dim theString As String = ConfigurationManager.AppSettings("FTPUserName")
            Return (theString)
        End Get
    End Property
    Public Shared ReadOnly Property FTPPassword() As String
        Get
            ' Returned exactly as stored in the setting; nothing here decrypts or otherwise
            ' transforms it.
            Dim theString As String = ConfigurationManager.AppSettings("FTPPassword")
            Return (theString)
        End Get
    End Property

    '''-----------------------------------------------------------------------
    ''' READ-ONLY: SchemaFileName
    '''-----------------------------------------------------------------------
    Public Shared ReadOnly Property SchemaFileName() As String
        Get
            Return (ConfigurationManager.AppSettings("SchemaFileName"))
        End Get
    End Property
    Public Shared ReadOnly Property SshHostKeyFingerprint() As String
        Get
            Return (ConfigurationManager.AppSettings("SshHostKeyFingerprint"))
        End Get
    End Property
    Public Shared ReadOnly Property FTPHostName() As String
        Get
            Return (ConfigurationManager.AppSettings("FTPHostName"))
        End Get
    End Property
    Public Shared ReadOnly Property ApplicationSupportEmailAddresses() As String
        Get
            Return (ConfigurationManager.AppSettings("ApplicationSupportEmailAddresses"))
        End Get
    End Property

    '''-----------------------------------------------------------------------
    ''' READ-ONLY: SchemaNamespace
    '''-----------------------------------------------------------------------
    Public Shared ReadOnly Property SchemaNamespace() As String
        Get

            Return (ConfigurationManager.AppSettings("SchemaNamespace"))
        End Get
    End Property
    Public Shared ReadOnly Property LocalDataFolder() As String
        Get

            Dim retString As String = ConfigurationManager.AppSettings("LocalDataFolder")
            ' A missing or empty setting falls back to the directory that holds the running
            ' assembly, so local data then sits beside the executable.
            If String.IsNullOrEmpty(retString) Then
                retString = System.IO.Path.GetDirectoryName( _
                                System.Reflection.Assembly.GetExecutingAssembly().Location)
            End If
            Return (retString)
        End Get
    End Property
    Public Shared ReadOnly Property RemoteDataFolder() As String
        Get
            Dim theString As String = ConfigurationManager.AppSettings("RemoteDataFolder")
            Return (theString)
        End Get
    End Property

    '''-----------------------------------------------------------------------
    ''' READ-ONLY: WinSCPDebugLogFilename
    '''-----------------------------------------------------------------------
    Public Shared ReadOnly Property WinSCPDebugLogFilename() As String
        Get

            Return (ConfigurationManager.AppSettings("WinSCPDebugLogFilename"))
        End Get
    End Property

    '''-----------------------------------------------------------------------
    ''' READ-ONLY: WinSCPSessionLogFilename
    '''-----------------------------------------------------------------------
    Public Shared ReadOnly Property WinSCPSessionLogFilename() As String
        Get

            Return (ConfigurationManager.AppSettings("WinSCPSessionLogFilename"))
        End Get
    End Property

    '''-----------------------------------------------------------------------
    ''' READ-ONLY: UseFTPHostKey
    '''-----------------------------------------------------------------------
    Public Shared ReadOnly Property UseFTPHostKey() As Boolean
        Get

            ' Starts at False. CType from String accepts "True" or "False" in any letter case, and
            ' numeric text such as "1" (True) or "0" (False). A missing key or text that will not
            ' convert, such as "yes", ends in the empty Catch and leaves False.
            Dim retBoolean As Boolean = False
            Try
                retBoolean = CType(ConfigurationManager.AppSettings("UseFTPHostKey"), Boolean)
            Catch ex As Exception

            End Try
            Return (retBoolean)

        End Get
    End Property

    Public Shared ReadOnly Property IsDebugging() As Boolean
        Get

            ' Same conversion as UseFTPHostKey: False unless the setting converts to True.
            Dim retBoolean As Boolean = False
            Try
                retBoolean = CType(ConfigurationManager.AppSettings("IsDebugging"), Boolean)
            Catch ex As Exception

            End Try
            Return (retBoolean)

        End Get
    End Property
    Public Shared ReadOnly Property EmailDetails() As Boolean
        Get

            ' Same conversion; leaving the key out or misspelling its value turns the option off
            ' without any error.
            Dim retBoolean As Boolean = False
            Try
                retBoolean = CType(ConfigurationManager.AppSettings("EmailDetails"), Boolean)
            Catch ex As Exception

            End Try
            Return (retBoolean)

        End Get
    End Property
    Public Shared ReadOnly Property UseWinSCPDebugLog() As Boolean
        Get

            Dim retBoolean As Boolean = False
            Try
                retBoolean = CType(ConfigurationManager.AppSettings("UseWinSCPDebugLog"), Boolean)
            Catch ex As Exception

            End Try
            Return (retBoolean)

        End Get
    End Property
    Public Shared ReadOnly Property UseWinSCPSessionLog() As Boolean
        Get

            Dim retBoolean As Boolean = False
            Try
                retBoolean = CType(ConfigurationManager.AppSettings("UseWinSCPSessionLog"), Boolean)
            Catch ex As Exception

            End Try
            Return (retBoolean)

        End Get
    End Property
    Public Shared ReadOnly Property RenameCrashReportFileAfterProcessing() As Boolean
        Get

            ' Same conversion as the other Boolean settings, so only a value that converts to True
            ' enables the option.
            Dim retBoolean As Boolean = False
            Try
                retBoolean = CType( _
                    ConfigurationManager.AppSettings("RenameCrashReportFileAfterProcessing"), _
                    Boolean)
            Catch ex As Exception

            End Try

            Return (retBoolean)

        End Get
    End Property


    '''-----------------------------------------------------------------------
    ''' READ-ONLY: LoggingDetailLevel
    '''-----------------------------------------------------------------------
    Public Shared ReadOnly Property LoggingDetailLevel() As Integer
        Get

            ' Logger writes a message only when this value is at least the message's level, which
            ' defaults to 2. The fallback of 0 therefore silences every message logged at level 1
            ' or higher, while a setting of 3 lets every level defined in
            ' Logger.LoggingDetailLevels through.
            Dim retInt As Integer = 0
            Try
                ' Text that is not numeric throws inside CInt and is swallowed, so the level stays
                ' 0 and logging goes quiet instead of failing.
                retInt = CInt(ConfigurationManager.AppSettings("LoggingDetailLevel"))
            Catch ex As Exception

            End Try
            Return (retInt)

        End Get
    End Property

    '''-----------------------------------------------------------------------
    ''' READ-ONLY: SecondsOfSleepForSchemaValidation
    '''-----------------------------------------------------------------------
    Public Shared ReadOnly Property SecondsOfSleepForSchemaValidation() As Single
        Get

            ' A missing or non-numeric setting yields 0 seconds rather than an exception.
            Dim [single] As Single = 0
            Try
                [single] = CSng(ConfigurationManager.AppSettings("SecondsOfSleepForSchemaValidation"))
            Catch ex As Exception

            End Try
            Return ([single])
        End Get
    End Property

    Public Shared ReadOnly Property CleanupAfterDays() As Integer
        Get
            ' Falls back to 0 when the setting is missing or not a number. The value is returned
            ' as-is, and no special meaning is given to zero here.
            Dim int As Integer = 0
            Try
                int = CInt(ConfigurationManager.AppSettings("CleanupAfterDays"))
            Catch ex As Exception

            End Try
            Return (int)
        End Get
    End Property
    Public Shared ReadOnly Property ExternalCoderFolder() As String
        Get
            Return (ConfigurationManager.AppSettings("ExternalCoderFolder"))
        End Get
    End Property
    ''' <summary>
    ''' Like the other plain string settings, this returns Nothing when the key is absent, and no
    ''' default is supplied.
    ''' </summary>
    Public Shared ReadOnly Property AssignToFatal() As String
        Get
            Return (ConfigurationManager.AppSettings("AssignToFatal"))
        End Get
    End Property
    Public Shared ReadOnly Property AssignToQualifyingCMV() As String
        Get
            Return (ConfigurationManager.AppSettings("AssignToQualifyingCMV"))
        End Get
    End Property

End Class
