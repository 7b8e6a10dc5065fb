Imports System.Configuration
Imports System.IO
Imports CrashReportReader

''' <summary>
''' The schema validation job through ImportBO.ProcessOneFile, with no database and no FTP
''' configured: the document is checked against the SchemaFileName schema beside the program.
''' </summary>
Public Class SchemaValidationTests
  Private Shared ReadOnly SamplePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "SampleCrashes.xml")

  ''' <summary>Runs ProcessOneFile on the given XML text, saved as fileName, with databases and FTP switched off.</summary>
  Private Shared Function Process(ByVal xml As String, ByVal fileName As String, ByRef document As SubmissionDocument) As String
    ' Each run writes into one shared folder under the temp directory. CreateDirectory does
    ' nothing if the folder already exists, and WriteAllText replaces an earlier file of the same
    ' name.
    Dim folder As String = Path.Combine(Path.GetTempPath(), "SchemaValidationTests")
    Directory.CreateDirectory(folder)
    Dim fileSpec As String = Path.Combine(folder, fileName)
    File.WriteAllText(fileSpec, xml)
    ' The current values are kept so the Finally block can put them back even if ProcessOneFile or
    ' the assertion throws. SetAppSetting saves to the config file, so a leftover change would
    ' reach later tests.
    Dim environmentName As String = ConfigurationManager.AppSettings("EnvironmentName")
    Dim ftpHostName As String = ConfigurationManager.AppSettings("FTPHostName")
    Dim results As String = Nothing
    Try
      TestSettings.SetAppSetting("EnvironmentName", "None")
      TestSettings.SetAppSetting("FTPHostName", "")
      Using reader As New ImportBO
        reader.DateTimeOfLastProcess = DateTime.Now
        ' Both tests expect ProcessOneFile to return False and read document and results as it
        ' leaves them. The log path is the XML path with ".log" appended.
        Assert.False(reader.ProcessOneFile(fileSpec, document, results, Nothing, "SPD01", fileSpec & ".log"))
      End Using
    Finally
      TestSettings.SetAppSetting("EnvironmentName", environmentName)
      TestSettings.SetAppSetting("FTPHostName", ftpHostName)
    End Try
    Return results
  End Function

  <Fact>
  Public Sub ConformingFileConformsAndGoesOnToTheEditRules()
    Dim document As SubmissionDocument = Nothing
    Dim results As String = Process(File.ReadAllText(SamplePath), "Conforming.xml", document)
    Assert.StartsWith("Conforming.xml conforms to the required schema.", results)
    Assert.True(document.IsValidAgainstSchema)
    ' Two cases counted shows that a conforming document goes on to be read case by case.
    Assert.Equal(2, document.CountOfCasesInDocumentActual)
  End Sub

  <Fact>
  Public Sub NonconformingFileNamesEachViolationWithItsLineAndSkipsTheEditRules()
    'A required element removed (with its line) and a crash severity code the schema does not list
    Dim xml As String = File.ReadAllText(SamplePath)
    ' The match starts at the newline before the element, so removing up to the next newline takes
    ' out the whole line and leaves no blank line. This depends on the sample's exact indentation
    ' and LF line breaks.
    Dim at As Integer = xml.IndexOf(vbLf & "          <TrafficwayOwnershipType>1</TrafficwayOwnershipType>")
    xml = xml.Remove(at, xml.IndexOf(vbLf, at + 1) - at)
    at = xml.IndexOf("<CrashSeverity>A<")
    xml = xml.Substring(0, at) & "<CrashSeverity>Q<" & xml.Substring(at + "<CrashSeverity>A<".Length)
    Dim severityLine As Integer = xml.Substring(0, at).Split(CChar(vbLf)).Length

    Dim document As SubmissionDocument = Nothing
    Dim results As String = Process(xml, "Nonconforming.xml", document)
    Assert.StartsWith("Nonconforming.xml does not conform to the required schema.: ", results)
    Assert.Contains("List of possible elements expected: 'TrafficwayOwnershipType'", results)
    Assert.Contains("* Error (Line " & severityLine & ", Position ", results)
    Assert.Contains("The value 'Q' is invalid", results)
    Assert.False(document.IsValidAgainstSchema)
    ' Zero cases and no "Validation Error(s)" text show that a document failing the schema is not
    ' read further.
    Assert.Equal(0, document.CountOfCasesInDocumentActual)
    Assert.DoesNotContain("Validation Error(s)", results)
  End Sub
End Class
