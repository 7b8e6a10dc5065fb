' Stand-in for WinSCP's .NET assembly (WinSCPnet.dll, namespace WinSCP), which no package registry
' serves: only the members the Crash Report Reader (ImportBO) calls, written from those calls. The
' SFTP work is handed on to SSH.NET (Renci.SshNet).
' - SshHostKeyFingerprint: the SHA-256 fingerprint of the server's host key as "ssh-keygen -lf" prints
'   it, e.g. "SHA256:2M06sKKF4K4WLoYA1o6+3OuGXZbo96JaRGvYZMdekdU"; the "SHA256:" prefix, "=" padding
'   and words before it (WinSCP's "ssh-ed25519 255 <base64>") may be left out or kept.
' - Remote paths use "/"; they name single files (no wildcards).
' - TransferMode.Ascii uploads turn CRLF into the server's LF; other transfers copy bytes as they are.
' - The debug and session logs, when their paths are set, get one line per operation.
Imports System.IO
Imports Renci.SshNet
Imports Renci.SshNet.Common

Public Enum Protocol
  Sftp
End Enum

Public Enum TransferMode
  Ascii = 1
  Automatic = 2
End Enum

Public Class SessionOptions
  Public Property Protocol As Protocol
  Public Property HostName As String
  Public Property PortNumber As Integer
  Public Property UserName As String
  Public Property Password As String
  Public Property SshHostKeyFingerprint As String
  Public Property GiveUpSecurityAndAcceptAnySshHostKey As Boolean
End Class

Public Class TransferOptions
  Public Property TransferMode As TransferMode
  Public Property PreserveTimestamp As Boolean = True
End Class

Public Class SessionException
  Inherits Exception
  Friend Sub New(ByVal message As String, ByVal innerException As Exception)
    MyBase.New(message, innerException)
  End Sub
End Class

Public Class RemoteFileInfo
  Public Property Name As String
  Public Property LastWriteTime As DateTime
End Class

Public Class RemoteDirectoryInfo
  Public ReadOnly Property Files As New List(Of RemoteFileInfo)
End Class

Public Class TransferEventArgs
  Public Property FileName As String
End Class

Public Class TransferOperationResult
  Public ReadOnly Property Transfers As New List(Of TransferEventArgs)
  Friend ReadOnly Property Failures As New List(Of SessionException)

  Public Sub Check()
    If Failures.Count > 0 Then Throw Failures(0)
  End Sub
End Class

Public Class Session
  Implements IDisposable

  Private _Client As SftpClient

  Public Property DebugLogPath As String
  Public Property SessionLogPath As String

  Public ReadOnly Property Opened As Boolean
    Get
      Return _Client IsNot Nothing AndAlso _Client.IsConnected
    End Get
  End Property

  Public Sub Open(ByVal sessionOptions As SessionOptions)
    Dim port As Integer = If(sessionOptions.PortNumber = 0, 22, sessionOptions.PortNumber)
    Dim expected As String = sessionOptions.SshHostKeyFingerprint
    If Not String.IsNullOrEmpty(expected) Then
      expected = expected.Trim().Split(" "c).Last().TrimEnd("="c)
      If expected.StartsWith("SHA256:", StringComparison.OrdinalIgnoreCase) Then expected = expected.Substring(7)
    End If
    Dim rejectedKey As String = Nothing
    Log("Connecting to " & sessionOptions.UserName & "@" & sessionOptions.HostName & ":" & port)
    Try
      _Client = New SftpClient(sessionOptions.HostName, port, sessionOptions.UserName, sessionOptions.Password)
      AddHandler _Client.HostKeyReceived,
        Sub(sender As Object, e As HostKeyEventArgs)
          e.CanTrust = sessionOptions.GiveUpSecurityAndAcceptAnySshHostKey OrElse e.FingerPrintSHA256 = expected
          If Not e.CanTrust Then rejectedKey = e.HostKeyName & " SHA256:" & e.FingerPrintSHA256
        End Sub
      _Client.Connect()
      Log("Session opened")
    Catch ex As Exception
      If _Client IsNot Nothing Then _Client.Dispose()
      _Client = Nothing
      If rejectedKey IsNot Nothing Then
        Throw Failure("Host key " & rejectedKey & " does not match the configured SshHostKeyFingerprint", ex)
      End If
      Throw Failure("Connection to " & sessionOptions.HostName & " failed: " & ex.Message, ex)
    End Try
  End Sub

  Public Function FileExists(ByVal path As String) As Boolean
    Try
      Return _Client.Exists(path)
    Catch ex As Exception
      Throw Failure("Cannot check " & path & ": " & ex.Message, ex)
    End Try
  End Function

  Public Function ListDirectory(ByVal path As String) As RemoteDirectoryInfo
    Log("Listing " & path)
    Dim directoryInfo As New RemoteDirectoryInfo
    Try
      For Each entry In _Client.ListDirectory(path)
        directoryInfo.Files.Add(New RemoteFileInfo With {.Name = entry.Name, .LastWriteTime = entry.LastWriteTime})
      Next
    Catch ex As Exception
      Throw Failure("Cannot list " & path & ": " & ex.Message, ex)
    End Try
    Return directoryInfo
  End Function

  Public Function GetFileInfo(ByVal path As String) As RemoteFileInfo
    Try
      Dim entry = _Client.Get(path)
      Return New RemoteFileInfo With {.Name = entry.Name, .LastWriteTime = entry.LastWriteTime}
    Catch ex As Exception
      Throw Failure("Cannot read attributes of " & path & ": " & ex.Message, ex)
    End Try
  End Function

  ' localPath ending in a separator is a folder that receives the file under its remote name.
  Public Function GetFiles(ByVal remotePath As String, ByVal localPath As String, Optional ByVal remove As Boolean = False, Optional ByVal options As TransferOptions = Nothing) As TransferOperationResult
    If options Is Nothing Then options = New TransferOptions
    Dim result As New TransferOperationResult
    Dim localFile As String = localPath
    If localPath.EndsWith("\") OrElse localPath.EndsWith("/") Then localFile = localPath & remotePath.Substring(remotePath.LastIndexOf("/"c) + 1)
    Log("Downloading " & remotePath & " to " & localFile)
    Try
      Dim entry = _Client.Get(remotePath)
      Using stream As FileStream = File.Create(localFile)
        _Client.DownloadFile(remotePath, stream)
      End Using
      If options.PreserveTimestamp Then File.SetLastWriteTime(localFile, entry.LastWriteTime)
      If remove Then _Client.DeleteFile(remotePath)
      result.Transfers.Add(New TransferEventArgs With {.FileName = remotePath})
    Catch ex As Exception
      result.Failures.Add(Failure("Download of " & remotePath & " failed: " & ex.Message, ex))
    End Try
    Return result
  End Function

  Public Function PutFiles(ByVal localPath As String, ByVal remotePath As String, Optional ByVal remove As Boolean = False, Optional ByVal options As TransferOptions = Nothing) As TransferOperationResult
    If options Is Nothing Then options = New TransferOptions
    Dim result As New TransferOperationResult
    Log("Uploading " & localPath & " to " & remotePath)
    Try
      Dim content As Byte() = File.ReadAllBytes(localPath)
      ' TransferMode.Automatic, like the unset value 0, copies bytes unchanged in this stub,
      ' whereas WinSCP's Automatic mode picks text mode for files matching its text file mask and
      ' converts their line endings.
      If options.TransferMode = TransferMode.Ascii Then
        Dim latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
        content = latin1.GetBytes(latin1.GetString(content).Replace(vbCrLf, vbLf))
      End If
      Using stream As New MemoryStream(content)
        _Client.UploadFile(stream, remotePath, True)
      End Using
      If options.PreserveTimestamp Then _Client.SetLastWriteTime(remotePath, File.GetLastWriteTime(localPath))
      If remove Then File.Delete(localPath)
      result.Transfers.Add(New TransferEventArgs With {.FileName = localPath})
    Catch ex As Exception
      result.Failures.Add(Failure("Upload of " & localPath & " failed: " & ex.Message, ex))
    End Try
    Return result
  End Function

  ''' <summary>
  ''' In this stub RemoveFiles returns nothing and throws at once on failure, whereas WinSCP's
  ''' RemoveFiles returns a RemovalOperationResult.
  ''' </summary>
  Public Sub RemoveFiles(ByVal path As String)
    Log("Removing " & path)
    Try
      _Client.DeleteFile(path)
    Catch ex As Exception
      Throw Failure("Cannot remove " & path & ": " & ex.Message, ex)
    End Try
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    If _Client IsNot Nothing Then
      If _Client.IsConnected Then _Client.Disconnect()
      _Client.Dispose()
      _Client = Nothing
      Log("Session closed")
    End If
  End Sub

  Private Function Failure(ByVal message As String, ByVal innerException As Exception) As SessionException
    Log(message)
    Return New SessionException(message, innerException)
  End Function

  Private Sub Log(ByVal message As String)
    Dim line As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " " & message & Environment.NewLine
    If Not String.IsNullOrEmpty(DebugLogPath) Then File.AppendAllText(DebugLogPath, line)
    If Not String.IsNullOrEmpty(SessionLogPath) Then File.AppendAllText(SessionLogPath, line)
  End Sub
End Class
