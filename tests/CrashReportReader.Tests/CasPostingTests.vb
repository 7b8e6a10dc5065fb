Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml.Serialization
Imports CrashReportReader
Imports CrashValidator

''' <summary>
''' The CAS2 and CAS1 posting jobs through the reader's controllers, against the SQL Server
''' stand-in (stubs/SqlServer) on 127.0.0.1:1433. The stand-in keeps every posting procedure call
''' as a row of a table named after the procedure, numbered by the return value the call got back;
''' the tests read those rows with SELECT statements.
''' </summary>
Public Class CasPostingTests
  ''' <summary>
  ''' Resolved against the test run's base directory, so data/SampleCrashes.xml has to be copied
  ''' beside the test assembly; every test here starts from this file.
  ''' </summary>
  Private Shared ReadOnly SamplePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "SampleCrashes.xml")

  ''' <summary>The rows of a stand-in table whose column equals the value, oldest first.</summary>
  Private Shared Function Rows(ByVal connectionString As String, ByVal table As String, ByVal column As String, ByVal value As Object) As DataRow()
    Using connection As New SqlConnection(connectionString)
      ' Table and column are spliced in as bracketed names, while the value goes in as a
      ' parameter. Ordering by RowNumber gives calls in the order they were made, since each row
      ' is numbered by the return value its call got back.
      Dim command As New SqlCommand("SELECT * FROM [" & table & "] WHERE [" & column & "] = @Value ORDER BY [RowNumber]", connection)
      command.Parameters.AddWithValue("@Value", value)
      connection.Open()
      Dim result As New DataTable
      ' Load reads every row before the Using block disposes the connection, and Select with no
      ' filter hands them back as an array, so callers can still use the rows after the connection
      ' closes.
      result.Load(command.ExecuteReader())
      Return result.Select()
    End Using
  End Function

  ''' <summary>The first crash of the sample document, read as ImportBO reads it.</summary>
  Private Shared Function SampleCrash() As CrashesCrash
    Dim document As New XmlDocument
    document.Load(SamplePath)
    ' A new XmlDocument and serializer per call gives each test its own CrashesCrash, so the edits
    ' one test makes never reach another.
    Return DirectCast(New XmlSerializer(GetType(Crashes)).Deserialize(New XmlNodeReader(document)), Crashes).Crash(0)
  End Function

  <Fact>
  Public Sub AcceptedCrashIsPostedToCas2AndCas1()
    ' Both file-processing facts use this folder and delete it whole in Finally; xUnit runs the
    ' facts of one class one after another by default, so the two do not clash over it.
    Dim folder As String = Path.Combine(Path.GetTempPath(), "CasPostingTests")
    Directory.CreateDirectory(folder)
    Dim fileSpec As String = Path.Combine(folder, "CasPosting.xml")
    Try
      File.Copy(SamplePath, fileSpec, True)
      Dim document As SubmissionDocument = Nothing
      Dim results As String = Nothing
      Using reader As New ImportBO
        reader.DateTimeOfLastProcess = DateTime.Now
        ' document and results come back filled through ByRef arguments; SPD01 is the agency ID
        ' the posted crash must carry below.
        reader.ProcessOneFile(fileSpec, document, results, Nothing, "SPD01", Path.Combine(folder, "CasPosting.log"))
      End Using
      Assert.Contains("ACCEPTED", results)

      Dim cas2 As String = CurrentConfiguration.CAS2ConnectionString
      ' The document's ID is the number PostDocumentContents returned, so exactly one row of that
      ' procedure has it as RowNumber, and its stored content must equal the file's text.
      Assert.Equal(File.ReadAllText(fileSpec), Rows(cas2, "PostDocumentContents", "RowNumber", document.DocumentID).Single()("DocumentContent"))
      ' Walks from document to reports to crashes: each PostCrashReportResults row for the
      ' document gives, through its RowNumber, the CrashReportID of its PostCrash rows. The sample
      ' holds two crashes, so two rows are expected.
      Dim crashes As DataRow() = Rows(cas2, "PostCrashReportResults", "DocumentID", document.DocumentID).SelectMany(Function(report) Rows(cas2, "PostCrash", "CrashReportID", report("RowNumber"))).ToArray()
      Assert.Equal(2, crashes.Length)
      ' PostCase hands back each crash's DOT case number, which CAS2 makes its crash ID.
      For Each posted As DataRow In crashes
        ' The trailing CRLF keeps a crash ID such as 12 from matching inside 123.
        Assert.Contains("DOT Case Number: " & CStr(posted("RowNumber")) & vbCrLf, results)
      Next
      ' The sample's first crash has vehicles, drivers, a nonmotorist and a witness.
      Dim crash As DataRow = crashes(0)
      Assert.Equal("SPD01", crash("LawEnforcementAgencyID"))
      For Each child As String In {"PostVehicle", "PostPerson", "PostMotorist", "PostNonMotorist", "PostWitness", "MergeDuplicateCrash"}
        ' MergeDuplicateCrash rows are found by NewCrashID and every other child by CrashID; each
        ' needs at least one row for this crash.
        Assert.True(Rows(cas2, child, If(child = "MergeDuplicateCrash", "NewCrashID", "CrashID"), crash("RowNumber")).Length > 0, child & " row for the crash")
      Next

      Dim cas1 As String = CurrentConfiguration.CAS1ConnectionString
      ' CAS1 rows are found by police case number; Last takes the newest PostAccident call,
      ' because earlier runs may have posted the same sample case.
      Dim accident As DataRow = Rows(cas1, "PostAccident", "PoliceCaseNumber", crash("CaseIdentifier")).Last()
      For Each child As String In {"PostVehicle", "PostOccupant", "PostOtherPersons", "PostMMUCCCrashElement"}
        Assert.True(Rows(cas1, child, "DOTCaseNumber", accident("RowNumber")).Length > 0, child & " row for the accident")
      Next
    Finally
      Directory.Delete(folder, True)
    End Try
  End Sub

  <Fact>
  Public Sub StateDotDamageOfACrashWithoutDateDoesNotEndTheFile()
    Dim folder As String = Path.Combine(Path.GetTempPath(), "CasPostingTests")
    Directory.CreateDirectory(folder)
    Dim fileSpec As String = Path.Combine(folder, "NoDate.xml")
    Try
      ' The end tag cut out below is put back first, so the PropertyDamage element lands right
      ' after it.
      Dim damage As String = "</RoadwayOnWhichVehicleWasTraveling>" & vbLf & "<PropertyDamage><NameOfPropertyOwner>State DOT</NameOfPropertyOwner><DescriptionOfDamage>Guide rail</DescriptionOfDamage></PropertyDamage>"
      Dim xml As String = File.ReadAllText(SamplePath)
      Dim at As Integer = xml.IndexOf("</RoadwayOnWhichVehicleWasTraveling>")
      ' Only the text before that end tag has its CrashDate set to nil; the text after it stays as
      ' shipped.
      File.WriteAllText(fileSpec, xml.Substring(0, at).Replace("<CrashDate>2026-06-12</CrashDate>", "<CrashDate xsi:nil=""true"" />") & damage & xml.Substring(at + "</RoadwayOnWhichVehicleWasTraveling>".Length))
      Dim document As SubmissionDocument = Nothing
      Dim results As String = Nothing
      Using reader As New ImportBO
        reader.DateTimeOfLastProcess = DateTime.Now
        reader.ProcessOneFile(fileSpec, document, results, Nothing, "SPD01", Path.Combine(folder, "NoDate.log"))
      End Using
      ' The State DOT damage notice is built after the crash is posted; it must not end the file.
      Assert.DoesNotContain("Exception thrown", results)
      ' Split cuts at each marker, so n markers give n + 1 pieces. For example, "a X b X c" splits
      ' into 3 pieces, counting 2: both crashes were still posted.
      Assert.Equal(2, results.Split({"DOT Case Number: "}, StringSplitOptions.None).Length - 1)
    Finally
      Directory.Delete(folder, True)
    End Try
  End Sub

  <Theory>
  <InlineData(3, "PostPedestrian")>
  <InlineData(5, "PostOtherPersons")>
  Public Sub NonmotoristAndWitnessWithoutBirthDateArePostedToCas1(ByVal personType As Integer, ByVal procedure As String)
    Dim crash As CrashesCrash = SampleCrash()
    With crash.Nonmotorist(0).NonmotoristPersonalInformation
      .PersonType = CType(personType, typePersonPersonType)
      .DateOfBirth = Nothing
      .InjuryStatus = Nothing
    End With
    crash.Witness(0).WitnessPersonalInformation.DateOfBirth = Nothing
    ' Posts through the controller without a file. The number returned is the value that the CAS1
    ' child rows carry as DOTCaseNumber.
    Dim accidentNumber As Integer = CAS1Controller.PostCase(0, crash)
    Dim cas1 As String = CurrentConfiguration.CAS1ConnectionString
    ' In the sample's CAS1 rows the nonmotorist is PersonID 3 and the witness is PersonID 4;
    ' Single fails if that person was posted never or twice.
    Dim nonmotorist As DataRow = Rows(cas1, procedure, "DOTCaseNumber", accidentNumber).Single(Function(row) CInt(row("PersonID")) = 3)
    ' The cleared values must arrive as database nulls, not as a default date or code.
    Assert.True(IsDBNull(nonmotorist("DOB")))
    Assert.True(IsDBNull(nonmotorist("InjuryClassification")))
    ' The witness goes to PostOtherPersons in both cases, so with type 5 that procedure holds both
    ' persons, told apart by PersonID.
    Assert.True(IsDBNull(Rows(cas1, "PostOtherPersons", "DOTCaseNumber", accidentNumber).Single(Function(row) CInt(row("PersonID")) = 4)("DOB")))
  End Sub

  <Theory>
  <InlineData(4, 8)>
  <InlineData(5, 3)>
  <InlineData(9, 8)>
  <InlineData(10, 5)>
  Public Sub DefectCircumstanceGivesItsLegacyEquipmentCode(ByVal circumstance As Integer, ByVal legacyCode As Integer)
    Dim crash As CrashesCrash = SampleCrash()
    Dim code As New Nullable(Of typeVehicleContributingCircumstancesVehicle)(CType(circumstance, typeVehicleContributingCircumstancesVehicle))
    ' The same single code becomes the only contributing circumstance of both the motor vehicle
    ' and the bicycle, so both vehicle rows must map it alike.
    crash.MotorVehicle(0).VehicleInformation.ContributingCircumstancesVehicle = {code}
    crash.Bicycle(0).ContributingCircumstancesVehicle = {code}
    Dim accidentNumber As Integer = CAS1Controller.PostCase(0, crash)
    Dim vehicles As DataRow() = Rows(CurrentConfiguration.CAS1ConnectionString, "PostVehicle", "DOTCaseNumber", accidentNumber)
    ' There is one PostVehicle row per vehicle, compared as Decimal. For example, circumstance 4
    ' must give 8 on both rows, and circumstance 10 must give 5.
    Assert.Equal({CDec(legacyCode), CDec(legacyCode)}, vehicles.Select(Function(vehicle) CDec(vehicle("DefectiveEquipmentCode"))))
  End Sub

  <Fact>
  Public Sub LookupsReadSeededAgenciesAndNewestSchema()
    Assert.Equal("http://www.ct.gov/dot/schemas/CTCrash.xsd", CAS2Controller.SchemaNamespace)
    Dim contacts As DataSet = Nothing
    ' The call must return 0, while the DataSet comes back through the ByRef argument.
    Assert.Equal(0, CAS2Controller.GetContactInformationForAllAgencies(contacts))
    Dim springfield As DataRow = contacts.Tables(0).Select("LawEnforcementAgencyID = 'SPD01'").Single()
    Assert.Equal("SpringfieldPD", springfield("Foldername"))
    Assert.Equal("records@springfieldpd.example", springfield("TechnicalContactEmailAddress2"))
    Dim folders As DataSet = Nothing
    Assert.Equal(0, CAS2Controller.GetFolderInformationForAgencies(folders))
    ' The second argument sorts by FolderName ascending, so the expected array is alphabetical and
    ' also fixes the number of seeded folders at two.
    Assert.Equal({"RivertonPD", "SpringfieldPD"}, folders.Tables(0).Select("", "FolderName").Select(Function(row) CStr(row("FolderName"))))
  End Sub

  <Fact>
  Public Sub FatalCrashIsAssignedToTheFatalReviewerWhenTheUserExists()
    Dim crash As CrashesCrash = SampleCrash()
    ' Severity K is the value Utilities.IsFatalCrash treats as fatal, as EditRulesTests checks.
    crash.CaseSummary.CrashSummary.CrashSeverity = typeCaseSummaryCrashSummaryCrashSeverity.K
    Dim cas2 As String = CurrentConfiguration.CAS2ConnectionString
    ' Kept so Finally can restore it, since SetAppSetting changes the setting for the rest of the
    ' run.
    Dim userName As String = CurrentConfiguration.AssignToFatal
    Try
      Dim crashId As Integer = CAS2Controller.PostCase(0, 0, 0, crash)
      Dim posted As DataRow = Rows(cas2, "PostCrash", "RowNumber", crashId).Single()
      Assert.Equal(1, posted("AssignedTo")) 'fatal.reviewer is user 1 in the stand-in's CAS2 seed
      Assert.Equal(userName, posted("UserName"))

      ' A user name missing from Users leaves the crash unassigned but still names the user.
      TestSettings.SetAppSetting("AssignToFatal", "no.such.user")
      crashId = CAS2Controller.PostCase(0, 0, 0, crash)
      posted = Rows(cas2, "PostCrash", "RowNumber", crashId).Single()
      Assert.True(IsDBNull(posted("AssignedTo")))
      Assert.Equal("no.such.user", posted("UserName"))
    Finally
      TestSettings.SetAppSetting("AssignToFatal", userName)
    End Try
  End Sub

  <Fact>
  Public Sub RtfNarrativeIsPostedAsPlainTextToBothDatabases()
    Dim crash As CrashesCrash = SampleCrash()
    crash.CaseSummary.CrashSummary.Narrative = {"{\rtf1\ansi V1 struck the {\b curb}.\par}"}
    Dim accidentNumber As Integer = CAS1Controller.PostCase(0, crash)
    ' Control words and braces must be gone and the bold text kept; Trim lets surrounding
    ' whitespace pass.
    Assert.Equal("V1 struck the curb.", CStr(Rows(CurrentConfiguration.CAS1ConnectionString, "PostAccident", "RowNumber", accidentNumber).Single()("Narrative")).Trim())
    Dim crashId As Integer = CAS2Controller.PostCase(0, 0, 0, crash)
    Assert.Equal("V1 struck the curb.", CStr(Rows(CurrentConfiguration.CAS2ConnectionString, "PostCrash", "RowNumber", crashId).Single()("Narrative")).Trim())
  End Sub
End Class
