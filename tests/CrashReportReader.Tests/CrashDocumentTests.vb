Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports CrashValidator

''' <summary>
''' The crash document classes and the shipped schema (CTCrash.xsd, copied beside the program) on
''' the sample document in data/SampleCrashes.xml.
''' </summary>
Public Class CrashDocumentTests
  ''' <summary>
  ''' Resolved against the test run's base directory, where both the sample and CTCrash.xsd are
  ''' copied.
  ''' </summary>
  Private Shared ReadOnly SamplePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "SampleCrashes.xml")
  ''' <summary>
  ''' The same namespace that CasPostingTests expects from CAS2Controller.SchemaNamespace.
  ''' </summary>
  Private Const SchemaNamespace As String = "http://www.ct.gov/dot/schemas/CTCrash.xsd"

  <Fact>
  Public Sub SampleIsReadIntoCrashesAsImportBOReadsIt()
    Dim document As New XmlDocument
    document.Load(SamplePath)
    Dim crashDocument As Crashes = DirectCast(New XmlSerializer(GetType(Crashes)).Deserialize(New XmlNodeReader(document)), Crashes)

    Assert.Equal(2, crashDocument.Preamble.DocumentStatistics.CountOfCasesInDocument)
    Assert.Equal(2, crashDocument.Preamble.DocumentOriginator.TransmitterEmailAddress.Length)
    Assert.False(crashDocument.Preamble.DocumentOptions.TestCaseIndicator)
    Assert.Equal(2, crashDocument.Crash.Length)

    Dim bicycleCrash As CrashesCrash = crashDocument.Crash(0)
    Assert.Equal("Kowalski", bicycleCrash.CaseSummary.LawEnforcementSummary.OfficerInformation.OfficerLastName)
    Assert.Equal(typeCaseSummaryLawEnforcementSummaryPoliceCaseStatus.C, bicycleCrash.CaseSummary.LawEnforcementSummary.PoliceCaseStatus)
    ' ApprovalDate is nullable; Value would throw if the element were nil.
    Assert.Equal(New Date(2026, 6, 14, 9, 30, 0), bicycleCrash.CaseSummary.LawEnforcementSummary.ApprovalDate.Value)
    Assert.Equal(typeCaseSummaryCrashSummaryWorkZoneRelatedIsCrashRelatedToAWorkZone.No, bicycleCrash.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone.Value)
    Assert.Single(bicycleCrash.MotorVehicle)
    Assert.Equal("2", bicycleCrash.Bicycle(0).VehicleUnitTypeAndNumber.UnitNumber)
    Assert.Equal(typePersonPersonType.Driver, bicycleCrash.Driver(0).MotoristPersonalInformation.PersonType)
    Assert.Equal(typePersonPersonType.Passenger, bicycleCrash.Passenger(0).MotoristPersonalInformation.PersonType)
    Assert.Equal(typePersonPersonType.Bicyclist, bicycleCrash.Nonmotorist(0).NonmotoristPersonalInformation.PersonType)
    Assert.Equal("Morgan Lee", bicycleCrash.Witness(0).WitnessPersonalInformation.NameOfPerson)

    Dim truckCrash As CrashesCrash = crashDocument.Crash(1)
    Assert.Equal("Charter Oak Freight LLC", truckCrash.CommercialVehicle(0).MotorCarrierIdentification.CarrierName)
    Assert.Equal(2, truckCrash.Driver.Length)
    ' With no Nonmotorist element the array stays Nothing, not empty, as XmlSerializer leaves
    ' absent repeated elements.
    Assert.Null(truckCrash.Nonmotorist)
  End Sub

  ''' <summary>
  ''' The sample as shipped, then copies with one change: an element out of its place in the
  ''' sequence, a code the schema does not list, a nil ApprovalDate (FixupXml replaces those) and a
  ''' missing Diagram (FixupXml inserts one).
  ''' </summary>
  <Theory>
  <InlineData("", "", True)>
  <InlineData("<CrashSeverity>A</CrashSeverity>" & vbLf & "        <CrashTownName>Berlin</CrashTownName>", "<CrashTownName>Berlin</CrashTownName>" & vbLf & "        <CrashSeverity>A</CrashSeverity>", False)>
  <InlineData("<CrashSeverity>A</CrashSeverity>", "<CrashSeverity>B</CrashSeverity>", False)>
  <InlineData("<ApprovalDate>2026-06-14T09:30:00</ApprovalDate>", "<ApprovalDate xsi:nil=""true"" />", False)>
  <InlineData("<Diagram />", "", False)>
  Public Sub ShippedSchemaAcceptsOnlyTheDocumentTheClassesRead(ByVal find As String, ByVal replacement As String, ByVal expectValid As Boolean)
    ' Line endings become LF so the find strings, written with vbLf and eight spaces of indent,
    ' match whatever line endings the file has.
    Dim text As String = File.ReadAllText(SamplePath).Replace(vbCrLf, vbLf)
    ' An empty find leaves the sample as shipped, the one case expected to be valid.
    If find.Length > 0 Then
      Dim at As Integer = text.IndexOf(find, StringComparison.Ordinal)
      Assert.True(at >= 0, "not in the sample: " & find)
      ' Replaces only the first occurrence, unlike String.Replace.
      text = text.Remove(at, find.Length).Insert(at, replacement)
    End If
    Dim settings As New XmlReaderSettings With {.ValidationType = ValidationType.Schema}
    settings.Schemas.Add(SchemaNamespace, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CTCrash.xsd"))
    Dim errors As New List(Of String)
    ' With a handler attached, validation errors are collected here instead of thrown, so one pass
    ' gathers them all.
    AddHandler settings.ValidationEventHandler, Sub(sender, e) errors.Add(e.Message)
    Using reader As XmlReader = XmlReader.Create(New StringReader(text), settings)
      ' Validation happens as nodes are read, so the loop only drains the document.
      While reader.Read()
      End While
    End Using
    Assert.Equal(expectValid, errors.Count = 0)
  End Sub
End Class
