' Holds six edit checks on a crash record, functions 076 through 081, each taking the crash and a
' ValidationRule and returning an EditRuleValidationResults. Each function starts a result with
' empty error and warning text and tests its condition against the crash summary, vehicles or
' persons. For each hit it appends one line and raises one count: the error side when the rule is
' an Acceptance rule, the warning side otherwise. Checks on persons or vehicles scan the motor
' vehicle list, then the commercial vehicle list, and for 081 also the bicycle list, adding every
' hit into one result and tagging each line with a PersonID or VehicleID. Apart from the _iCrashID
' field read by 076, no state is kept between calls, and any exception is handed to
' ThrowValidatorException.
Option Strict On

Partial Public Class EditRulesValidator

#Region "EditRules - Rules 75 through 80.1"
    ''' <summary>
    ''' Crash-level check with no per-person location: it adds at most one finding, and only when
    ''' the crash has a positive _iCrashID and the revision-status test on the law enforcement
    ''' summary passes.
    ''' </summary>
    Private Function ApplyValidationRule076(ByRef c As CrashesCrash,
                                           ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bApplyRule As Boolean = False
        ' Both texts start empty rather than Nothing, so the += appends below build from a known
        ' starting value; the counts start at their default.
        Dim valResults As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            ' A crash whose _iCrashID is zero or negative never gets this finding, whatever its
            ' revision status.
            If _iCrashID > 0 Then
                If c.CaseSummary.LawEnforcementSummary.ReportRevisionStatus Or Not c.CaseSummary.LawEnforcementSummary.ReportRevisionStatus Then
                    bApplyRule = True
                End If
            End If
            If bApplyRule Then
                ' Acceptance rules report on the error side; every other rule type reports the
                ' same summary on the warning side.
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    ' Each finding is appended as a new line of the form "* Error (Rule <id>):
                    ' <summary>", so the text begins with a newline. The matching count goes up by
                    ' one per line, keeping the text and the count in step.
                    valResults.ErrorText += ControlChars.NewLine & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    valResults.CountOfErrors += 1
                Else
                    valResults.WarningText += ControlChars.NewLine & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    valResults.CountOfWarnings += 1
                End If
            End If
        Catch exc As Exception
            ' Any exception raised while reading the crash goes to ThrowValidatorException; if
            ' that call returns, whatever was gathered before the failure is returned.
            ThrowValidatorException(exc)
        End Try
        ' With no finding, the caller gets empty texts and zero counts.
        Return valResults
    End Function

    ''' <summary>
    ''' Person-level check: for each vehicle whose body type is not excluded, it reports each
    ''' motorist on that vehicle's unit whose EjectionStatus is NotApplicable, one line per
    ''' motorist. For example, a vehicle of body type 2 on unit 1 carrying two such motorists yields
    ''' two findings tagged with their PersonIDs.
    ''' </summary>
    Private Function ApplyValidationRule077(ByRef c As CrashesCrash,
                                       ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bApplyRule As Boolean = False
        Dim sErrLoc As String = String.Empty
        Dim bEjected As Boolean = False
        Dim valResults As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If c.MotorVehicle IsNot Nothing Then
                For Each v As typeMotorVehicle In c.MotorVehicle
                    If v IsNot Nothing Then
                        Dim iBodyType As Integer = -1
                        ' IIf evaluates both branches and returns Object, which CInt then
                        ' converts. A vehicle with no body type becomes -1, which falls into Case
                        ' Else, so it is still checked.
                        iBodyType = CInt(IIf(v.VehicleBodyType.HasValue, v.VehicleBodyType, -1))

                        ' Body types 11 to 16, 97 and 99 add nothing; every other value, including
                        ' -1, goes on to the motorist scan.
                        Select Case iBodyType
                            Case 11, 12, 13, 14, 15, 16, 97, 99
                                ' Not applicable to the above body types
                            Case Else
                                Dim iUnitNum As Integer = -1
                                ' Without a unit number, iUnitNum stays -1, so only motorists
                                ' whose own unit number converts to -1 can match.
                                If (v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber IsNot Nothing) Then
                                    iUnitNum = CInt(v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber)
                                End If
                                ' GetMotorists(c) is called afresh for each checked vehicle, and
                                ' motorists are tied to the vehicle only through an equal unit
                                ' number.
                                For Each p As typeMotorist In GetMotorists(c)
                                    If p IsNot Nothing Then
                                        If CDbl(p.MotorVehicleUnitNumberOfPerson) = iUnitNum Then
                                            ' bEjected is true exactly when the status equals
                                            ' NotApplicable, and only those motorists produce a
                                            ' finding.
                                            bEjected = p.EjectionStatus = typeMotoristEjectionStatus.NotApplicable
                                            If bEjected Then
                                                ' The location tag goes between the rule ID and the
                                                ' summary, as in "* Error (Rule <id> | PersonID
                                                ' <n>): <summary>".
                                                sErrLoc = "PersonID " & p.MotoristPersonalInformation.PersonID
                                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                    valResults.ErrorText += ControlChars.NewLine & "* Error (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                                    valResults.CountOfErrors += 1
                                                Else
                                                    valResults.WarningText += ControlChars.NewLine & "* Warning (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                                    valResults.CountOfWarnings += 1
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                        End Select
                    End If
                Next
            End If
            ' Commercial vehicles go through the same body-type filter and motorist scan, and
            ' their findings add into the same result as the motor vehicle findings.
            If c.CommercialVehicle IsNot Nothing Then
                For Each v As typeMotorVehicle In c.CommercialVehicle
                    If v IsNot Nothing Then
                        Dim iBodyType As Integer = -1
                        iBodyType = CInt(IIf(v.VehicleBodyType.HasValue, v.VehicleBodyType, -1))

                        Select Case iBodyType
                            Case 11, 12, 13, 14, 15, 16, 97, 99
                                ' Not applicable to the above body types
                            Case Else
                                Dim iUnitNum As Integer = -1
                                If (v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber IsNot Nothing) Then
                                    iUnitNum = CInt(v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber)
                                End If
                                For Each p As typeMotorist In GetMotorists(c)
                                    If p IsNot Nothing Then
                                        If CDbl(p.MotorVehicleUnitNumberOfPerson) = iUnitNum Then
                                            bEjected = p.EjectionStatus = typeMotoristEjectionStatus.NotApplicable
                                            If bEjected Then
                                                sErrLoc = "PersonID " & p.MotoristPersonalInformation.PersonID
                                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                    valResults.ErrorText += ControlChars.NewLine & "* Error (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                                    valResults.CountOfErrors += 1
                                                Else
                                                    valResults.WarningText += ControlChars.NewLine & "* Warning (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                                    valResults.CountOfWarnings += 1
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                        End Select
                    End If
                Next
            End If
        Catch exc As Exception
            ThrowValidatorException(exc)
        End Try
        Return valResults
    End Function

    ''' <summary>
    ''' Passenger-level check: for motor and commercial vehicles whose body type is 7, 8 or 10, each
    ''' passenger on that vehicle's unit produces one finding. For example, a body type 8 vehicle on
    ''' unit 2 with passengers whose PersonIDs are 3 and 88 yields one finding, for PersonID 3.
    ''' </summary>
    Private Function ApplyValidationRule078(ByRef c As CrashesCrash,
                                       ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bApplyRule As Boolean = False
        Dim sErrLoc As String = String.Empty
        Dim valResults As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If c.MotorVehicle IsNot Nothing Then
                For Each v As typeMotorVehicle In c.MotorVehicle
                    If v IsNot Nothing Then
                        ' The comparisons work on a nullable body type, so a vehicle with no body
                        ' type gives Nothing, and the If below treats Nothing as false, skipping
                        ' that vehicle.
                        Dim bIsOccupantPartOfVehicle As Boolean? = (v.VehicleBodyType = 7) Or (v.VehicleBodyType = 8) Or (v.VehicleBodyType = 10)

                        If bIsOccupantPartOfVehicle Then
                            Dim iUnitNum As Integer = CInt(v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber)
                            ' Only a unit number of zero or more leads to the passenger scan.
                            If iUnitNum > -1 Then
                                If c.Passenger IsNot Nothing Then
                                    ' Only c.Passenger is scanned here, not the motorist list that
                                    ' rule 077 uses.
                                    For Each p As typeMotorist In c.Passenger
                                        ' Unknown persons are taken out of scope for this rule
                                        If p IsNot Nothing AndAlso CDbl(p.MotoristPersonalInformation.PersonID) <> 88 Then
                                            If CDbl(p.MotorVehicleUnitNumberOfPerson) = iUnitNum Then
                                                ' Every matching passenger is reported separately;
                                                ' bApplyRule is set but the output does not depend
                                                ' on it.
                                                sErrLoc = "PersonID " & p.MotoristPersonalInformation.PersonID
                                                bApplyRule = True
                                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                    valResults.ErrorText += ControlChars.NewLine & "* Error (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                                    valResults.CountOfErrors += 1
                                                Else
                                                    valResults.WarningText += ControlChars.NewLine & "* Warning (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                                    valResults.CountOfWarnings += 1
                                                End If
                                            End If
                                        End If
                                    Next p
                                End If
                            End If
                        End If
                    End If
                Next v
            End If
            ' Commercial vehicles repeat the same body-type and passenger test, adding into the
            ' same result.
            If c.CommercialVehicle IsNot Nothing Then
                For Each v As typeMotorVehicle In c.CommercialVehicle
                    If v IsNot Nothing Then
                        Dim bIsOccupantPartOfVehicle As Boolean? = (v.VehicleBodyType = 7) Or (v.VehicleBodyType = 8) Or (v.VehicleBodyType = 10)

                        If bIsOccupantPartOfVehicle Then
                            Dim iUnitNum As Integer = CInt(v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber)
                            If iUnitNum > -1 Then
                                If c.Passenger IsNot Nothing Then
                                    For Each p As typeMotorist In c.Passenger
                                        ' Unknown persons are taken out of scope for this rule
                                        If p IsNot Nothing AndAlso CDbl(p.MotoristPersonalInformation.PersonID) <> 88 Then
                                            If CDbl(p.MotorVehicleUnitNumberOfPerson) = iUnitNum Then
                                                sErrLoc = "PersonID " & p.MotoristPersonalInformation.PersonID
                                                bApplyRule = True
                                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                    valResults.ErrorText += ControlChars.NewLine & "* Error (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                                    valResults.CountOfErrors += 1
                                                Else
                                                    valResults.WarningText += ControlChars.NewLine & "* Warning (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                                    valResults.CountOfWarnings += 1
                                                End If
                                            End If
                                        End If
                                    Next p
                                End If
                            End If
                        End If
                    End If
                Next v
            End If
        Catch exc As Exception
            ThrowValidatorException(exc)
        End Try
        Return valResults
    End Function

    ''' <summary>
    ''' Location check that adds at most one crash-level finding. It applies when the intersection
    ''' type is 1 or 99, the roadway name is missing or empty, and ownership type 1 pairs with class
    ''' type 1 or 2, unless the landmark offset is fully filled in.
    ''' </summary>
    Private Function ApplyValidationRule079(ByRef c As CrashesCrash,
                                       ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bApplyRule As Boolean = False
        Dim valResults As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            ' A crash with no intersection type is never reported, and neither is one whose type
            ' is anything other than 1 or 99.
            If c.CaseSummary.CrashSummary.TypeOfIntersection IsNot Nothing Then
                If c.CaseSummary.CrashSummary.TypeOfIntersection = 1 OrElse c.CaseSummary.CrashSummary.TypeOfIntersection = 99 Then
                    ' An empty roadway name counts the same as a missing one; the Is Nothing test
                    ' comes first so Length is never read on Nothing.
                    If c.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.NameOfRoadway Is Nothing OrElse c.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.NameOfRoadway.Length = 0 Then
                        ' Both classification values must hold together, for example ownership 1
                        ' with class 2 qualifies, while ownership 1 with class 3 does not.
                        If c.CaseSummary.CrashSummary.CrashClassification.TrafficwayOwnershipType = 1 AndAlso (c.CaseSummary.CrashSummary.CrashClassification.TrafficwayClassType = 1 OrElse c.CaseSummary.CrashSummary.CrashClassification.TrafficwayClassType = 2) Then
                            bApplyRule = True

                            ' AndAlso stops at the first missing part, so the Length read on the
                            ' description happens only after the offset and description are known
                            ' to be present. The offset counts as complete only with distance,
                            ' unit, direction and a non-empty description all set.
                            Dim bOffsetComplete As Boolean = (c.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark IsNot Nothing) AndAlso
                                                             (c.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DistanceFromNearestLandmark IsNot Nothing) AndAlso
                                                             (c.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure IsNot Nothing) AndAlso
                                                             (c.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DirectionFromNearestLandmark IsNot Nothing) AndAlso
                                                             (c.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DescriptionOfNearestLandmark IsNot Nothing) AndAlso
                                                             (c.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure IsNot Nothing) AndAlso
                                                             (c.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DirectionFromNearestLandmark IsNot Nothing) AndAlso
                                                             (c.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DescriptionOfNearestLandmark.Length > 0)

                            ' A complete offset clears the finding even when the roadway name is
                            ' missing.
                            If bOffsetComplete Then
                                bApplyRule = False
                            End If

                        End If
                    End If
                    ' If the roadway name is present or the classification test fails, bApplyRule
                    ' keeps its initial False and nothing is added.
                    If bApplyRule Then
                        If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                            valResults.ErrorText += ControlChars.NewLine & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                            valResults.CountOfErrors += 1
                        Else
                            valResults.WarningText += ControlChars.NewLine & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                            valResults.CountOfWarnings += 1
                        End If
                    End If
                End If
            End If
        Catch exc As Exception
            ThrowValidatorException(exc)
        End Try
        Return valResults
    End Function

    ''' <summary>
    ''' Crash-level check: one finding when the crash lists no bicycles, counts exactly one motor
    ''' vehicle, and has a first harmful event of 14 or 15.
    ''' </summary>
    Private Function ApplyValidationRule080(ByRef c As CrashesCrash,
                                       ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bApplyRule As Boolean = False
        Dim valResults As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            Dim iBicyclesUnderReview As Integer = 0

            ' A missing bicycle list and an empty one both leave the count at 0, so either lets
            ' the rule proceed.
            If c.Bicycle IsNot Nothing Then iBicyclesUnderReview = c.Bicycle.Count

            ' CDbl converts the stored count before comparing. For example, zero bicycles, a count
            ' of 1 and event 15 give a finding, while a count of 2 gives none.
            If iBicyclesUnderReview = 0 AndAlso CDbl(c.CaseSummary.CrashSummary.EntityCounts.CountOfMotorVehicles) = 1 Then
                ' Any first harmful event other than 14 or 15 leaves bApplyRule False.
                If (c.CaseSummary.CrashSummary.FirstHarmfulEvent = 14) OrElse (c.CaseSummary.CrashSummary.FirstHarmfulEvent = 15) Then
                    bApplyRule = True
                End If
            End If
            If bApplyRule Then
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    valResults.ErrorText += ControlChars.NewLine & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    valResults.CountOfErrors += 1
                Else
                    valResults.WarningText += ControlChars.NewLine & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    valResults.CountOfWarnings += 1
                End If
            End If
        Catch exc As Exception
            ThrowValidatorException(exc)
        End Try
        Return valResults
    End Function

    ''' <summary>
    ''' Vehicle-level check: a vehicle is reported when its most harmful event is set but never
    ''' appears in its own sequence of events. For example, most harmful event 12 with sequence 1,
    ''' 5, 12 passes, while sequence 1, 5 gives a finding tagged with that vehicle's unit number.
    ''' </summary>
    Private Function ApplyValidationRule081(ByRef c As CrashesCrash,
                                       ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bApplyRule As Boolean = False
        ' The texts are set to empty just after construction, with the same effect as the
        ' initializers in the other rules.
        Dim valResults As New EditRuleValidationResults
        Dim sErrLoc As String = String.Empty
        valResults.ErrorText = String.Empty
        valResults.WarningText = String.Empty
        Try
            If c.MotorVehicle IsNot Nothing Then
                For Each v As typeMotorVehicle In c.MotorVehicle
                    ' A vehicle without VehicleInformation is skipped, since every field read
                    ' below lives under it.
                    If v IsNot Nothing AndAlso v.VehicleInformation IsNot Nothing Then
                        ' bApplyRule is reset to True for each vehicle so that a match found for
                        ' the previous vehicle does not suppress this one.
                        bApplyRule = True
                        If v.VehicleInformation.MostHarmfulEventForThisVehicle IsNot Nothing AndAlso
                           v.VehicleInformation.MostHarmfulEventForThisVehicle.Event IsNot Nothing Then
                            ' When the most harmful event or its Event value is missing, the
                            ' report block is not reached and the vehicle adds nothing.
                            Dim evt As Integer = CInt(v.VehicleInformation.MostHarmfulEventForThisVehicle.Event)
                            ' Entries are compared as integers, and empty entries in the sequence
                            ' are skipped; Exit For stops at the first match because one is enough
                            ' to clear the vehicle.
                            For Each seqEvent As Nullable(Of typeVehicleEvent) In v.VehicleInformation.SequenceOfEvents
                                If seqEvent IsNot Nothing AndAlso seqEvent.HasValue AndAlso CInt(seqEvent.Value) = evt Then
                                    bApplyRule = False
                                    Exit For
                                End If
                            Next
                            If bApplyRule Then
                                ' The tag uses the vehicle's unit number, giving "VehicleID
                                ' <unit>" in the line.
                                sErrLoc = "VehicleID " & v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    valResults.ErrorText += ControlChars.NewLine & "* Error (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                    valResults.CountOfErrors += 1
                                Else
                                    valResults.WarningText += ControlChars.NewLine & "* Warning (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                    valResults.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' Commercial vehicles go through the same search, adding into the same result.
            If c.CommercialVehicle IsNot Nothing Then
                For Each v As typeMotorVehicle In c.CommercialVehicle
                    If v IsNot Nothing AndAlso v.VehicleInformation IsNot Nothing Then
                        bApplyRule = True
                        If v.VehicleInformation.MostHarmfulEventForThisVehicle IsNot Nothing AndAlso
                           v.VehicleInformation.MostHarmfulEventForThisVehicle.Event IsNot Nothing Then
                            Dim evt As Integer = CInt(v.VehicleInformation.MostHarmfulEventForThisVehicle.Event)
                            For Each seqEvent As Nullable(Of typeVehicleEvent) In v.VehicleInformation.SequenceOfEvents
                                If seqEvent IsNot Nothing AndAlso seqEvent.HasValue AndAlso CInt(seqEvent.Value) = evt Then
                                    bApplyRule = False
                                    Exit For
                                End If
                            Next
                            If bApplyRule Then
                                sErrLoc = "VehicleID " & v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    valResults.ErrorText += ControlChars.NewLine & "* Error (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                    valResults.CountOfErrors += 1
                                Else
                                    valResults.WarningText += ControlChars.NewLine & "* Warning (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                    valResults.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' Bicycles are scanned as well, using the same search.
            If c.Bicycle IsNot Nothing Then
                ' Bicycle entries carry the most harmful event, sequence and unit number directly
                ' rather than under VehicleInformation.
                For Each v As typeVehicle In c.Bicycle
                    If v IsNot Nothing Then
                        bApplyRule = True
                        ' As for motor vehicles, a bicycle with no most harmful event adds
                        ' nothing.
                        If v.MostHarmfulEventForThisVehicle IsNot Nothing AndAlso
                           v.MostHarmfulEventForThisVehicle.Event IsNot Nothing Then
                            Dim evt As Integer = CInt(v.MostHarmfulEventForThisVehicle.Event)
                            For Each seqEvent As Nullable(Of typeVehicleEvent) In v.SequenceOfEvents
                                If seqEvent IsNot Nothing AndAlso seqEvent.HasValue AndAlso CInt(seqEvent.Value) = evt Then
                                    bApplyRule = False
                                    Exit For
                                End If
                            Next
                            If bApplyRule Then
                                ' Bicycle findings use the same "VehicleID" tag, so a bicycle and
                                ' a motor vehicle with the same unit number print the same
                                ' location text.
                                sErrLoc = "VehicleID " & v.VehicleUnitTypeAndNumber.UnitNumber
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    valResults.ErrorText += ControlChars.NewLine & "* Error (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                    valResults.CountOfErrors += 1
                                Else
                                    valResults.WarningText += ControlChars.NewLine & "* Warning (Rule " & r.SourceRuleID & " | " & sErrLoc & "): " & r.RuleSummary
                                    valResults.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Catch exc As Exception
            ThrowValidatorException(exc)
        End Try
        ' The result holds every finding from all three lists, with each count equal to the number
        ' of lines added to its matching text.
        Return valResults
    End Function

#End Region

End Class
