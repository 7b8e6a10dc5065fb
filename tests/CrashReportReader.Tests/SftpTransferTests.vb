Imports System.IO

''' <summary>
''' The SFTP transfer job through ImportBO.ProcessCrashDataFiles, against the local sshd started by
''' stubs/sftp-server.sh (whose RemoteDataFolder this machine can read and write directly) and the
''' SQL stand-in that names the agency folders.
''' </summary>
Public Class SftpTransferTests
  Private Shared ReadOnly SamplePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "SampleCrashes.xml")

  Private Shared Function RemotePath(ByVal folder As String, ByVal fileName As String) As String
    ' The sshd's remote folder is a directory on this machine, so tests set up and check server
    ' files with plain File calls.
    Return Path.Combine(CurrentConfiguration.RemoteDataFolder, folder, fileName)
  End Function

  Private Shared Sub RemoveTestFiles(ByVal folder As String, ByVal stem As String)
    ' Deletes files with this stem and any extension from both the server folder and the local
    ' copy folder, skipping a folder that does not exist.
    For Each dirPath In {Path.Combine(CurrentConfiguration.RemoteDataFolder, folder), Path.Combine(CurrentConfiguration.LocalDataFolder, folder)}
      If Directory.Exists(dirPath) Then
        For Each filePath In Directory.GetFiles(dirPath, stem & ".*")
          File.Delete(filePath)
        Next
      End If
    Next
  End Sub

  <Fact>
  Public Sub RunCopiesAgencyFilesAndPutsLogsAndHistoryBack()
    ' Keys are agency folder names and values are file stems, so each agency gets its own copy of
    ' the sample.
    Dim files As New Dictionary(Of String, String) From {{"SpringfieldPD", "SftpSPD"}, {"RivertonPD", "SftpRPD"}}
    Try
      For Each pair In files
        ' Clearing the history first means the later Contains check can only match an entry
        ' written by this run.
        File.Delete(RemotePath(pair.Key, "TransmissionHistory.txt"))
        File.Copy(SamplePath, RemotePath(pair.Key, pair.Value & ".xml"), True)
      Next
      Using reader As New ImportBO
        ' ProcessCrashDataFiles returns 0 for this successful run and -1 in the wrong-password
        ' test below.
        Assert.Equal(0L, reader.ProcessCrashDataFiles())
      End Using
      For Each pair In files
        ' The ".xml*" pattern also matches a local copy whose name carries something after ".xml".
        Assert.NotEmpty(Directory.GetFiles(Path.Combine(CurrentConfiguration.LocalDataFolder, pair.Key), pair.Value & ".xml*"))
        Assert.True(File.Exists(RemotePath(pair.Key, pair.Value & ".log")), pair.Value & ".log on the server")
        Assert.Contains(pair.Value & ".xml", File.ReadAllText(RemotePath(pair.Key, "TransmissionHistory.txt")))
        Assert.False(File.Exists(RemotePath(pair.Key, pair.Value & ".xml")), pair.Value & ".xml still on the server")
      Next
    Finally
      For Each pair In files
        RemoveTestFiles(pair.Key, pair.Value)
      Next
    End Try
  End Sub

  <Fact>
  Public Sub WrongPasswordLogsSessionFailureAndProcessesNothing()
    Dim password As String = CurrentConfiguration.FTPPassword
    ' The log's length before the run is noted so that only text appended during this test is
    ' searched.
    Dim casLog As String = New Logger().LogFileSpec
    Dim logLength As Integer = If(File.Exists(casLog), File.ReadAllText(casLog).Length, 0)
    Try
      File.Copy(SamplePath, RemotePath("SpringfieldPD", "SftpWrong.xml"), True)
      TestSettings.SetAppSetting("FTPPassword", "not-" & password)
      Using reader As New ImportBO
        Assert.Equal(-1L, reader.ProcessCrashDataFiles())
      End Using
      Assert.Contains("Session exception thrown in OpenWinSCPSession", File.ReadAllText(casLog).Substring(logLength))
      ' When the session fails, nothing is downloaded and the file stays on the server.
      Assert.False(File.Exists(Path.Combine(CurrentConfiguration.LocalDataFolder, "SpringfieldPD", "SftpWrong.xml")))
      Assert.True(File.Exists(RemotePath("SpringfieldPD", "SftpWrong.xml")))
    Finally
      ' The real password is restored here even when an assertion fails, because SetAppSetting
      ' changes the config file that later tests read.
      TestSettings.SetAppSetting("FTPPassword", password)
      RemoveTestFiles("SpringfieldPD", "SftpWrong")
    End Try
  End Sub
End Class
