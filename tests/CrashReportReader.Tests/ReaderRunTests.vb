Imports System.IO
Imports CrashReportReader

''' <summary>
''' The reader's run start to end through ImportBO.ProcessCrashDataFiles, as Sub Main starts it,
''' against the SQL stand-in, the sshd of stubs/sftp-server.sh and the SMTP server of
''' stubs/smtp-server.sh, which writes every message it receives to /tmp/smtp-server.log; and the
''' Crypto round trip.
''' </summary>
Public Class ReaderRunTests
  Private Shared ReadOnly SamplePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "SampleCrashes.xml")
  Private Const SmtpLog As String = "/tmp/smtp-server.log"

  <Fact>
  Public Sub RunLogsErrorStatusAndMailsNoticeToAgency()
    Dim folders As String() = {Path.Combine(CurrentConfiguration.RemoteDataFolder, "SpringfieldPD"), Path.Combine(CurrentConfiguration.LocalDataFolder, "SpringfieldPD")}
    Dim smtpLogLength As Integer = If(File.Exists(SmtpLog), File.ReadAllText(SmtpLog).Length, 0)
    Try
      'Still conforms to the schema, but a PDO crash with injured persons breaks edit rules.
      File.WriteAllText(Path.Combine(folders(0), "ReaderRun.xml"), File.ReadAllText(SamplePath).Replace("<CrashSeverity>A</CrashSeverity>", "<CrashSeverity>O</CrashSeverity>"))
      Using reader As New ImportBO
        Assert.Equal(0, reader.ProcessCrashDataFiles())
      End Using
      Assert.StartsWith("[ERROR]", File.ReadAllText(Path.Combine(folders(1), "ReaderRun.log")))
      Dim received As String = File.ReadAllText(SmtpLog).Substring(smtpLogLength)
      Assert.Contains("Subject: Crash Data Processing Results: ReaderRun.xml [ERROR]", received)
      Assert.Contains("it@springfieldpd.example, records@springfieldpd.example, crash.support@dot.example", received)
    Finally
      For Each folder In folders
        If Directory.Exists(folder) Then
          For Each filePath In Directory.GetFiles(folder, "ReaderRun.*")
            File.Delete(filePath)
          Next
        End If
      Next
    End Try
  End Sub

  <Fact>
  Public Sub DecryptGivesBackEncryptedText()
    Dim plainText As String = "Password for the CAS2 database: crash-reader Ümlaut"
    Dim cipherText As String = Crypto.Encrypt(plainText)
    Assert.DoesNotContain("crash-reader", cipherText)
    Assert.Equal(plainText, Crypto.Decrypt(cipherText))
  End Sub
End Class
