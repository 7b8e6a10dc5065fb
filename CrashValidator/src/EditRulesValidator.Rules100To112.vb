' Checks one crash record against edit rules 100 to 112, one function per rule, each taking the
' crash and the rule definition and returning a new EditRuleValidationResults. Rules 100 to 110
' look for missing values, or for the codes 2 and 88, in the crash's work zone summary, its
' vehicles or its motorists. Each hit adds a message to the result that starts with a line break
' and carries the rule's SourceRuleID, an optional vehicle or person label, and RuleSummary. The
' rule's RuleType picks where the message goes: Acceptance adds it to ErrorText and CountOfErrors,
' and any other type adds it to WarningText and CountOfWarnings. Any exception raised inside a
' rule's Try block is passed to ThrowValidatorException.
Option Explicit On
Option Strict On


Partial Class EditRulesValidator

    ''' <summary>
    ''' Rule 100 flags vehicles that have roadway details and are not marked as off the roadway, but
    ''' have no roadway name. It checks MotorVehicle and then CommercialVehicle with the same test.
    ''' c and r are passed ByRef, but neither is reassigned here, so the caller's references stay
    ''' the same.
    ''' </summary>
    Private Function ApplyValidationRule100(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' Each rule builds its own result, so messages and counts never carry over from one rule
        ' to the next.
        Dim result As New EditRuleValidationResults
        ' Both texts start empty, so a rule with no hits returns empty strings rather than
        ' Nothing, and each appended message grows from that empty start.
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            ' A missing MotorVehicle collection is skipped with no message. Only the collection
            ' itself being Nothing is tested here; each element is checked inside the loop.
            If (c.MotorVehicle IsNot Nothing) Then
                For Each v As typeMotorVehicle In c.MotorVehicle
                    ' A vehicle with no RoadwayOnWhichVehicleWasTraveling at all is not flagged. A
                    ' VehicleWasNotOnRoadway of Nothing is treated the same as False.
                    ' IsNullOrEmpty catches both Nothing and "", but a name made only of spaces,
                    ' such as "  ", passes.
                    If (v IsNot Nothing AndAlso
                        v.VehicleInformation IsNot Nothing AndAlso
                        v.VehicleInformation.RoadwayOnWhichVehicleWasTraveling IsNot Nothing AndAlso
                        (v.VehicleInformation.RoadwayOnWhichVehicleWasTraveling.VehicleWasNotOnRoadway Is Nothing OrElse
                        Not v.VehicleInformation.RoadwayOnWhichVehicleWasTraveling.VehicleWasNotOnRoadway) AndAlso
                        String.IsNullOrEmpty(v.VehicleInformation.RoadwayOnWhichVehicleWasTraveling.NameOfRoadwayOnWhichVehicleWasTraveling)) Then

                        ' VehicleUnitTypeAndNumber is not tested for Nothing. If it is Nothing,
                        ' the member access throws NullReferenceException, which ends the rule in
                        ' the Catch below.
                        Dim vehicleText As String = "VehicleID " & v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            ' For SourceRuleID "100" and unit number 2, this appends a line break
                            ' followed by "* Error (Rule 100 | VehicleID 2): " and the summary.
                            ' Because every message starts with vbCrLf, ErrorText begins with a
                            ' line break once it holds any message.
                            result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & vehicleText & "): " & r.RuleSummary
                            result.CountOfErrors = result.CountOfErrors + 1
                            ' Under Acceptance, the scan of this collection stops at the first
                            ' flagged vehicle. With three unnamed-road vehicles, the result is one
                            ' error, naming only the first.
                            Exit For
                        Else
                            ' For any other rule type there is no Exit For, so each flagged
                            ' vehicle adds its own warning. The same three vehicles give three
                            ' warnings.
                            result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & vehicleText & "): " & r.RuleSummary
                            result.CountOfWarnings = result.CountOfWarnings + 1
                        End If

                    End If

                Next
            End If

            ' The commercial list has its own loop and its own Exit For. An Acceptance rule can
            ' therefore report at most one error here in addition to the one from MotorVehicle,
            ' two at most in all.
            If (c.CommercialVehicle IsNot Nothing) Then
                For Each v As typeMotorVehicle In c.CommercialVehicle
                    If (v IsNot Nothing AndAlso
                        v.VehicleInformation IsNot Nothing AndAlso
                        v.VehicleInformation.RoadwayOnWhichVehicleWasTraveling IsNot Nothing AndAlso
                        (v.VehicleInformation.RoadwayOnWhichVehicleWasTraveling.VehicleWasNotOnRoadway Is Nothing OrElse
                        Not v.VehicleInformation.RoadwayOnWhichVehicleWasTraveling.VehicleWasNotOnRoadway) AndAlso
                        String.IsNullOrEmpty(v.VehicleInformation.RoadwayOnWhichVehicleWasTraveling.NameOfRoadwayOnWhichVehicleWasTraveling)) Then

                        Dim vehicleText As String = "VehicleID " & v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & vehicleText & "): " & r.RuleSummary
                            result.CountOfErrors = result.CountOfErrors + 1
                            Exit For
                        Else
                            result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & vehicleText & "): " & r.RuleSummary
                            result.CountOfWarnings = result.CountOfWarnings + 1
                        End If

                    End If

                Next
            End If

        Catch ex As Exception
            ' Any exception from the checks above, including null access on a unit number, ends up
            ' here. Messages already appended stay in result.
            ThrowValidatorException(ex)
        End Try

        ' With no hits, the result holds two empty texts and the counts are never touched.
        Return result

    End Function
    ''' <summary>
    ''' Rule 101 flags a crash whose IsCrashRelatedToAWorkZone equals 2 while
    ''' LocationOfCrashRelativeToWorkZone is missing or equals 88.
    ''' </summary>
    Private Function ApplyValidationRule101(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim result As New EditRuleValidationResults
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            ' Each IsNot Nothing test comes before the member it guards, and AndAlso stops at the
            ' first False. The cast to Integer? and the comparison with 2 therefore only run on a
            ' value already known to be set. On the last field, OrElse lets Nothing count as a hit
            ' without casting it.
            If (c.CaseSummary IsNot Nothing AndAlso
                c.CaseSummary.CrashSummary IsNot Nothing AndAlso
                c.CaseSummary.CrashSummary.WorkZoneRelated IsNot Nothing AndAlso
                c.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone IsNot Nothing AndAlso
                CType(c.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone, Integer?) = 2 AndAlso
                (c.CaseSummary.CrashSummary.WorkZoneRelated.LocationOfCrashRelativeToWorkZone Is Nothing OrElse
                CType(c.CaseSummary.CrashSummary.WorkZoneRelated.LocationOfCrashRelativeToWorkZone, Integer?) = 88)) Then

                ' There is no loop, so this rule adds at most one message per crash, and the
                ' message has no vehicle or person label.
                If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                    result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    result.CountOfErrors = result.CountOfErrors + 1
                Else
                    result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    result.CountOfWarnings = result.CountOfWarnings + 1
                End If

            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function
    ''' <summary>
    ''' Rule 102 uses the same test as rule 101, with TypeOfWorkZone as the field that must not be
    ''' missing or 88 when IsCrashRelatedToAWorkZone is 2.
    ''' </summary>
    Private Function ApplyValidationRule102(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim result As New EditRuleValidationResults
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            ' For example, IsCrashRelatedToAWorkZone of 2 with TypeOfWorkZone Nothing gives one
            ' message. IsCrashRelatedToAWorkZone of Nothing gives none, whatever TypeOfWorkZone
            ' holds.
            If (c.CaseSummary IsNot Nothing AndAlso
                c.CaseSummary.CrashSummary IsNot Nothing AndAlso
                c.CaseSummary.CrashSummary.WorkZoneRelated IsNot Nothing AndAlso
                c.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone IsNot Nothing AndAlso
                CType(c.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone, Integer?) = 2 AndAlso
                (c.CaseSummary.CrashSummary.WorkZoneRelated.TypeOfWorkZone Is Nothing OrElse
                CType(c.CaseSummary.CrashSummary.WorkZoneRelated.TypeOfWorkZone, Integer?) = 88)) Then

                If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                    result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    result.CountOfErrors = result.CountOfErrors + 1
                Else
                    result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    result.CountOfWarnings = result.CountOfWarnings + 1
                End If

            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function
    ''' <summary>
    ''' Rule 103 uses the same test as rule 101, applied to WorkerPresence.
    ''' </summary>
    Private Function ApplyValidationRule103(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim result As New EditRuleValidationResults
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            ' If CaseSummary, CrashSummary or WorkZoneRelated is Nothing, the whole test is False
            ' and the crash passes this rule.
            If (c.CaseSummary IsNot Nothing AndAlso
                c.CaseSummary.CrashSummary IsNot Nothing AndAlso
                c.CaseSummary.CrashSummary.WorkZoneRelated IsNot Nothing AndAlso
                c.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone IsNot Nothing AndAlso
                CType(c.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone, Integer?) = 2 AndAlso
                (c.CaseSummary.CrashSummary.WorkZoneRelated.WorkerPresence Is Nothing OrElse
                CType(c.CaseSummary.CrashSummary.WorkZoneRelated.WorkerPresence, Integer?) = 88)) Then

                If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                    result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    result.CountOfErrors = result.CountOfErrors + 1
                Else
                    result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    result.CountOfWarnings = result.CountOfWarnings + 1
                End If

            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function
    ''' <summary>
    ''' Rule 104 uses the same test as rule 101, applied to LawEnforcementPresence.
    ''' </summary>
    Private Function ApplyValidationRule104(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim result As New EditRuleValidationResults
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            ' A LawEnforcementPresence of 88 is treated the same as a missing one. Any other set
            ' value passes.
            If (c.CaseSummary IsNot Nothing AndAlso
                c.CaseSummary.CrashSummary IsNot Nothing AndAlso
                c.CaseSummary.CrashSummary.WorkZoneRelated IsNot Nothing AndAlso
                c.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone IsNot Nothing AndAlso
                CType(c.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone, Integer?) = 2 AndAlso
                (c.CaseSummary.CrashSummary.WorkZoneRelated.LawEnforcementPresence Is Nothing OrElse
                CType(c.CaseSummary.CrashSummary.WorkZoneRelated.LawEnforcementPresence, Integer?) = 88)) Then

                If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                    result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    result.CountOfErrors = result.CountOfErrors + 1
                Else
                    result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    result.CountOfWarnings = result.CountOfWarnings + 1
                End If

            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function
    ''' <summary>
    ''' Rule 105 flags every vehicle, in either collection, whose VehicleBodyType is Nothing.
    ''' </summary>
    Private Function ApplyValidationRule105(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim result As New EditRuleValidationResults
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            If (c.MotorVehicle IsNot Nothing) Then
                For Each v As typeMotorVehicle In c.MotorVehicle
                    ' Only VehicleBodyType is tested, so a vehicle with no VehicleInformation is
                    ' still flagged if its body type is missing.
                    If (v IsNot Nothing AndAlso v.VehicleBodyType Is Nothing) Then

                        ' When VehicleInformation is Nothing, the label is just "VehicleID " with
                        ' no number. Past that test, VehicleUnitTypeAndNumber is read without a
                        ' check, so a Nothing there throws into the Catch.
                        Dim vehicleText As String = "VehicleID " & If(v.VehicleInformation Is Nothing, String.Empty, v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString)
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & vehicleText & "): " & r.RuleSummary
                            result.CountOfErrors = result.CountOfErrors + 1
                            ' As in rule 100, an Acceptance rule reports only the first flagged
                            ' vehicle of this list. Warnings are reported for every flagged
                            ' vehicle.
                            Exit For
                        Else
                            result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & vehicleText & "): " & r.RuleSummary
                            result.CountOfWarnings = result.CountOfWarnings + 1
                        End If

                    End If

                Next
            End If

            ' The second list is scanned even when the first has already produced an error, so
            ' both kinds of vehicle are reported.
            If (c.CommercialVehicle IsNot Nothing) Then
                For Each v As typeMotorVehicle In c.CommercialVehicle
                    If (v IsNot Nothing AndAlso v.VehicleBodyType Is Nothing) Then

                        Dim vehicleText As String = "VehicleID " & If(v.VehicleInformation Is Nothing, String.Empty, v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString)
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & vehicleText & "): " & r.RuleSummary
                            result.CountOfErrors = result.CountOfErrors + 1
                            Exit For
                        Else
                            result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & vehicleText & "): " & r.RuleSummary
                            result.CountOfWarnings = result.CountOfWarnings + 1
                        End If

                    End If

                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function
    ''' <summary>
    ''' Rule 106 flags each driver or passenger whose seating position is missing. It uses the
    ''' motorists array from GetMotorists.
    ''' </summary>
    Private Function ApplyValidationRule106(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim result As New EditRuleValidationResults
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            ' If GetMotorists returns Nothing, the For Each throws NullReferenceException and the
            ' rule goes to the Catch. Elements that are Nothing are skipped by the test below.
            Dim motorists() As typeMotorist = GetMotorists(c)
            For Each m As typeMotorist In motorists
                ' Or does not short-circuit, so both PersonType comparisons run, which has no side
                ' effects here. Person types other than Driver and Passenger are never flagged.
                ' Either a missing SeatingPosition or a SeatingPosition with no Item counts as
                ' missing.
                If (m IsNot Nothing AndAlso
                    m.MotoristPersonalInformation IsNot Nothing AndAlso
                    (m.MotoristPersonalInformation.PersonType = typePersonPersonType.Driver Or
                    m.MotoristPersonalInformation.PersonType = typePersonPersonType.Passenger) AndAlso
                    (m.SeatingPosition Is Nothing OrElse
                    m.SeatingPosition.Item Is Nothing)) Then

                    ' The & operator treats a PersonID of Nothing as an empty string, so the label
                    ' becomes "Person ID " with nothing after it.
                    Dim driverPassengerText As String = "Person ID " & m.MotoristPersonalInformation.PersonID
                    ' Person rules have no Exit For, so an Acceptance rule adds one error per
                    ' flagged person. Two drivers without seating give CountOfErrors 2.
                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                        result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & driverPassengerText & "): " & r.RuleSummary
                        result.CountOfErrors = result.CountOfErrors + 1
                    Else
                        result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & driverPassengerText & "): " & r.RuleSummary
                        result.CountOfWarnings = result.CountOfWarnings + 1
                    End If

                End If

            Next

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function
    ''' <summary>
    ''' Rule 107 flags drivers and passengers with no RestraintSystem, except those for whom
    ''' IsBusPassenger returns True.
    ''' </summary>
    Private Function ApplyValidationRule107(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim result As New EditRuleValidationResults
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            Dim motorists() As typeMotorist = GetMotorists(c)
            For Each m As typeMotorist In motorists
                ' Because of AndAlso, IsBusPassenger is only called for non-null drivers and
                ' passengers, and only when the earlier tests hold. The restraint test runs only
                ' after it returns False.
                If (m IsNot Nothing AndAlso
                    m.MotoristPersonalInformation IsNot Nothing AndAlso
                    (m.MotoristPersonalInformation.PersonType = typePersonPersonType.Driver Or
                    m.MotoristPersonalInformation.PersonType = typePersonPersonType.Passenger) AndAlso
                    Not IsBusPassenger(c, m) AndAlso
                    (m.RestraintSystems Is Nothing OrElse
                    m.RestraintSystems.RestraintSystem Is Nothing)) Then

                    Dim driverPassengerText As String = "Person ID " & m.MotoristPersonalInformation.PersonID
                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                        result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & driverPassengerText & "): " & r.RuleSummary
                        result.CountOfErrors = result.CountOfErrors + 1
                    Else
                        result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & driverPassengerText & "): " & r.RuleSummary
                        result.CountOfWarnings = result.CountOfWarnings + 1
                    End If

                End If

            Next

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function
    ''' <summary>
    ''' Rule 108 applies rule 107's test to HelmetUse. Its messages carry this rule's own ID and
    ''' summary.
    ''' </summary>
    Private Function ApplyValidationRule108(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim result As New EditRuleValidationResults
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            Dim motorists() As typeMotorist = GetMotorists(c)
            For Each m As typeMotorist In motorists
                ' A motorist whose RestraintSystems is set and has a RestraintSystem, but has no
                ' HelmetUse, fails here even though it passes rule 107.
                If (m IsNot Nothing AndAlso
                    m.MotoristPersonalInformation IsNot Nothing AndAlso
                    (m.MotoristPersonalInformation.PersonType = typePersonPersonType.Driver Or
                    m.MotoristPersonalInformation.PersonType = typePersonPersonType.Passenger) AndAlso
                    Not IsBusPassenger(c, m) AndAlso
                    (m.RestraintSystems Is Nothing OrElse
                    m.RestraintSystems.HelmetUse Is Nothing)) Then

                    Dim driverPassengerText As String = "Person ID " & m.MotoristPersonalInformation.PersonID
                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                        result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & driverPassengerText & "): " & r.RuleSummary
                        result.CountOfErrors = result.CountOfErrors + 1
                    Else
                        result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & driverPassengerText & "): " & r.RuleSummary
                        result.CountOfWarnings = result.CountOfWarnings + 1
                    End If

                End If

            Next

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function
    ''' <summary>
    ''' Rule 109 flags drivers and passengers whose InjuryStatus is missing. Unlike rules 107, 108
    ''' and 110, it makes no bus-passenger exception, so every driver and passenger is checked.
    ''' </summary>
    Private Function ApplyValidationRule109(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim result As New EditRuleValidationResults
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            Dim motorists() As typeMotorist = GetMotorists(c)
            For Each m As typeMotorist In motorists
                ' InjuryStatus is read straight from MotoristPersonalInformation, which has
                ' already been checked for Nothing one step earlier in the same AndAlso chain.
                If (m IsNot Nothing AndAlso
                    m.MotoristPersonalInformation IsNot Nothing AndAlso
                    (m.MotoristPersonalInformation.PersonType = typePersonPersonType.Driver Or
                    m.MotoristPersonalInformation.PersonType = typePersonPersonType.Passenger) AndAlso
                    m.MotoristPersonalInformation.InjuryStatus Is Nothing) Then

                    Dim driverPassengerText As String = "Person ID " & m.MotoristPersonalInformation.PersonID
                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                        result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & driverPassengerText & "): " & r.RuleSummary
                        result.CountOfErrors = result.CountOfErrors + 1
                    Else
                        result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & driverPassengerText & "): " & r.RuleSummary
                        result.CountOfWarnings = result.CountOfWarnings + 1
                    End If

                End If

            Next

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function
    ''' <summary>
    ''' Rule 110 flags drivers and passengers with no transport source to a first medical facility,
    ''' with the same bus-passenger exception as rules 107 and 108.
    ''' </summary>
    Private Function ApplyValidationRule110(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim result As New EditRuleValidationResults
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            Dim motorists() As typeMotorist = GetMotorists(c)
            For Each m As typeMotorist In motorists
                ' A missing TransportedToFirstMedicalFacilityBy counts as a hit, and so does one
                ' whose TransportSource is Nothing. OrElse keeps TransportSource from being read
                ' when its parent is Nothing.
                If (m IsNot Nothing AndAlso
                    m.MotoristPersonalInformation IsNot Nothing AndAlso
                    (m.MotoristPersonalInformation.PersonType = typePersonPersonType.Driver Or
                    m.MotoristPersonalInformation.PersonType = typePersonPersonType.Passenger) AndAlso
                    Not IsBusPassenger(c, m) AndAlso
                    (m.MotoristPersonalInformation.TransportedToFirstMedicalFacilityBy Is Nothing OrElse
                    m.MotoristPersonalInformation.TransportedToFirstMedicalFacilityBy.TransportSource Is Nothing)) Then

                    ' The person label is built only after the test passes, so PersonID is read
                    ' only for flagged motorists.
                    Dim driverPassengerText As String = "Person ID " & m.MotoristPersonalInformation.PersonID
                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                        result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & driverPassengerText & "): " & r.RuleSummary
                        result.CountOfErrors = result.CountOfErrors + 1
                    Else
                        result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & driverPassengerText & "): " & r.RuleSummary
                        result.CountOfWarnings = result.CountOfWarnings + 1
                    End If

                End If

            Next

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function
    Private Function ApplyValidationRule111(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim result As New EditRuleValidationResults
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function
    Private Function ApplyValidationRule112(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim result As New EditRuleValidationResults
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function

End Class
