Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports CrashValidator

''' <summary>
''' The edit-rule run (EditRulesValidator.ApplyValidationRulesToCrashReport over the rule catalogue)
''' and the Utilities crash tests, on crashes of the sample document read as ImportBO reads them.
''' Bad crashes are made by replacing one piece of the sample's XML text.
''' </summary>
Public Class EditRulesTests
  Private Shared ReadOnly SamplePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "SampleCrashes.xml")

  ''' <summary>The sample's crash at index (from 0), after each (old, new) text pair is replaced at its first occurrence.</summary>
  Private Shared Function SampleCrash(ByVal index As Integer, ByVal ParamArray edits() As String) As CrashesCrash
    Dim xml As String = File.ReadAllText(SamplePath)
    ' edits come in (old, new) pairs, each applied to the text the previous pair left. For
    ' example, ("<CrashTime>14:35:00<", "<CrashTime>04:30:00<") moves the first crash time to
    ' 04:30; the Assert names any old text that is not found.
    For i As Integer = 0 To edits.Length - 1 Step 2
      Dim at As Integer = xml.IndexOf(edits(i))
      Assert.True(at >= 0, edits(i))
      xml = xml.Substring(0, at) & edits(i + 1) & xml.Substring(at + edits(i).Length)
    Next
    Dim document As New XmlDocument
    ' The edited text must still be well-formed XML, so removals take out whole elements or turn a
    ' block into a comment.
    document.LoadXml(xml)
    Return DirectCast(New XmlSerializer(GetType(Crashes)).Deserialize(New XmlNodeReader(document)), Crashes).Crash(index)
  End Function

  Private Shared Function Validate(ByVal crash As CrashesCrash, Optional ByVal openFatal As Boolean = False) As EditRulesValidator.EditRuleValidationResults
    ' A new validator is made for each call, and openFatal is passed through unchanged.
    Return New EditRulesValidator().ApplyValidationRulesToCrashReport(crash, openFatal)
  End Function

  <Fact>
  Public Sub SampleCrashesPassEveryRule()
    For index As Integer = 0 To 1
      Dim results = Validate(SampleCrash(index))
      Assert.Equal(0, results.CountOfErrors)
      Assert.Equal(0, results.CountOfWarnings)
      Assert.Equal("", results.ErrorText)
      ' The case number ends in the crash's position counted from 1: index 0 expects SPD-26-000101
      ' and index 1 expects SPD-26-000102.
      Assert.StartsWith("Agency: SPD01   Case: SPD-26-00010" & (index + 1), results.CaseSummaryText)
    Next
  End Sub

  <Fact>
  Public Sub AcceptanceRuleBreachIsCountedAsErrorWithCodeAndSummary()
    'First harmful event 9 (pedestrian) while the only nonmotorist is a bicyclist
    Dim results = Validate(SampleCrash(0, "<FirstHarmfulEvent>10<", "<FirstHarmfulEvent>9<"))
    Assert.Equal(1, results.CountOfErrors)
    ' Each entry starts with CRLF, so a single breach gives text that begins with a line break;
    ' the rule code and message are matched exactly.
    Assert.Equal(vbCrLf & "* Error (Rule A2): If First Harmful Event is a collision with a pedestrian then at least one involved person must be a pedestrian", results.ErrorText)
    Assert.Equal(0, results.CountOfWarnings)
  End Sub

  <Theory>
  <InlineData("1")>
  <InlineData("5")>
  Public Sub NonJunctionLocationAtAnIntersectionBreaksRuleA8(ByVal crashSpecificLocation As String)
    ' The sample's location 2 passes, while 1 and 5 each break A8.
    Dim results = Validate(SampleCrash(0, "<CrashSpecificLocation>2<", "<CrashSpecificLocation>" & crashSpecificLocation & "<"))
    Assert.Contains("* Error (Rule A8): ", results.ErrorText)
  End Sub

  <Fact>
  Public Sub MissingHelmetUseBreaksRuleA80()
    ' Removing the element outright, rather than changing its code, is what breaks A80 for person
    ' 1.
    Dim results = Validate(SampleCrash(0, "<HelmetUse>88</HelmetUse>", ""))
    Assert.Equal(vbCrLf & "* Error (Rule A80 | Person ID 1): If PersonType (P4) is driver or passenger, then HelmetUse (P8) is required", results.ErrorText)
  End Sub

  <Theory>
  <InlineData("05:00:00", 0)>
  <InlineData("04:30:00", 1)>
  Public Sub JuneDawnOutside0445To0800IsWarnedByRuleW11(ByVal crashTime As String, ByVal warnings As Integer)
    ' LightCondition goes from 1 to 2 and the time moves: 05:00 lies inside 04:45 to 08:00 and
    ' gives no warning, while 04:30 lies outside and gives one.
    Dim results = Validate(SampleCrash(0, "<LightCondition>1<", "<LightCondition>2<", "<CrashTime>14:35:00<", "<CrashTime>" & crashTime & "<"))
    Assert.Equal(warnings, results.CountOfWarnings)
    Assert.Equal(warnings > 0, results.WarningText.Contains("* Warning (Rule W11): "))
  End Sub

  <Theory>
  <InlineData("", "<CrashTime>14:35:00</CrashTime>")>
  <InlineData("<LightCondition>1</LightCondition>", "")>
  <InlineData("<LightCondition>3</LightCondition>", "")>
  Public Sub MissingLightConditionOrCrashTimeLeavesTheTimeOfDayRulesSilent(ByVal lightCondition As String, ByVal crashTime As String)
    ' The first case drops LightCondition; the other two drop CrashTime, with light 1 or 3. With
    ' either element gone, no error or warning results.
    Dim results = Validate(SampleCrash(0, "<LightCondition>1</LightCondition>", lightCondition, "<CrashTime>14:35:00</CrashTime>", crashTime))
    Assert.Equal(0, results.CountOfErrors)
    Assert.Equal(0, results.CountOfWarnings)
  End Sub

  <Fact>
  Public Sub DriverAgeIsCountedInFullYearsUpToTheCrashDate()
    'Crash 1 is on 2026-06-12; a driver born 2010-09-01 is then 15, whatever day validation runs
    Dim results = Validate(SampleCrash(0, "<BirthDate>1985-03-22<", "<BirthDate>2010-09-01<"))
    ' Exactly one warning is expected, tagged to vehicle 1, whose driver's birth date changed.
    Assert.Equal(1, results.CountOfWarnings)
    Assert.StartsWith(vbCrLf & "* Warning (Rule W18 | VehicleID 1): ", results.WarningText)
  End Sub

  <Fact>
  Public Sub NonmotoristWithoutLocationIsNamedByRule029()
    ' Removing the location element is enough for A29 to name the nonmotorist, PersonID 3.
    Dim results = Validate(SampleCrash(0, "<NonMotoristLocationAtTimeOfCrash>1</NonMotoristLocationAtTimeOfCrash>", ""))
    Assert.Contains("* Error (Rule A29 | PersonID 3): ", results.ErrorText)
  End Sub

  <Fact>
  Public Sub WarningRuleBreachAddsWarningOnly()
    ' Four characters fall short of the minimum of 10, which gives a warning and no error.
    Dim results = Validate(SampleCrash(0, "<Narrative>V1 turned left from Farmington Avenue onto Main Street and struck the bicyclist crossing in the crosswalk.<", "<Narrative>Bike<"))
    Assert.Equal(0, results.CountOfErrors)
    Assert.Equal(1, results.CountOfWarnings)
    Assert.Equal(vbCrLf & "* Warning (Rule W22): The number of characters in Narrative (DOT9) should not be less than 10", results.WarningText)
  End Sub

  <Fact>
  Public Sub OpenFatalCaseSkipsTheRules()
    ' The same A2 breach as above, but with openFatal True: no error text, and the summary ends
    ' with the skip notice instead.
    Dim results = Validate(SampleCrash(0, "<FirstHarmfulEvent>10<", "<FirstHarmfulEvent>9<"), True)
    Assert.Equal(0, results.CountOfErrors)
    Assert.Equal("", results.ErrorText)
    Assert.EndsWith(vbNewLine & "  Skipping validation for open fatal case.", results.CaseSummaryText)
  End Sub

  <Fact>
  Public Sub DisabledRuleDoesNotFire()
    'Rule A5 (disabled) forbids a Manner of Impact unless the First Harmful Event is 14
    Dim rule As ValidationRule = CType(New EditRulesValidator().AcquireValidationRules()("A5"), ValidationRule)
    Assert.False(rule.Enabled)
    ' With the sample's first harmful event of 10, an enabled A5 would fire on impact code 1.
    Dim results = Validate(SampleCrash(0, "<MannerOfCrashCollisionImpact>88<", "<MannerOfCrashCollisionImpact>1<"))
    Assert.Equal(0, results.CountOfErrors)
    Assert.DoesNotContain("Rule A5", results.ErrorText)
  End Sub

  <Fact>
  Public Sub RuleExceptionEndsTheRunNamingTheRule()
    'A motor vehicle without its optional traffic control device block
    Dim crash = SampleCrash(0, "<TrafficControlDevice>", "<!--", "</TrafficControlDevice>", "-->")
    Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() Validate(crash))
    ' The run stops at the rule that throws; the wrapper names the rule's method and keeps the
    ' original exception as InnerException.
    Assert.StartsWith("Exception in ApplyValidationRule139 at line ", ex.Message)
    Assert.IsType(Of NullReferenceException)(ex.InnerException)
  End Sub

  <Fact>
  Public Sub IsFatalCrashFollowsCrashSeverity()
    Assert.False(Utilities.IsFatalCrash(SampleCrash(0)))
    ' Only the severity changes, from A to K.
    Assert.True(Utilities.IsFatalCrash(SampleCrash(0, "<CrashSeverity>A<", "<CrashSeverity>K<")))
  End Sub

  <Fact>
  Public Sub QualifyingCommercialVehicleCrashNeedsCommercialVehicleAndInjuryOrTow()
    'Crash 1: a B-injured bicyclist taken by ambulance, but only a passenger car
    Assert.False(Utilities.IsQualifyingCommercialVehicleCrash(SampleCrash(0)))
    ' Changing only GrossVehicleWeightRating from 1 to 2 is enough to make crash 1 qualify.
    Assert.True(Utilities.IsQualifyingCommercialVehicleCrash(SampleCrash(0, "<GrossVehicleWeightRating>1<", "<GrossVehicleWeightRating>2<")))
    'Crash 2: a heavy truck, nobody injured, vehicle 1 towed for disabling damage
    Assert.True(Utilities.IsQualifyingCommercialVehicleCrash(SampleCrash(1)))
    ' With Towed changed to 2, crash 2 still qualifies; it stops only once ExtentOfVehicleDamage
    ' also drops from 4 to 2, as the next line checks.
    Assert.True(Utilities.IsQualifyingCommercialVehicleCrash(SampleCrash(1, "<Towed>1<", "<Towed>2<")))
    Assert.False(Utilities.IsQualifyingCommercialVehicleCrash(SampleCrash(1, "<Towed>1<", "<Towed>2<", "<ExtentOfVehicleDamage>4<", "<ExtentOfVehicleDamage>2<")))
  End Sub
End Class
