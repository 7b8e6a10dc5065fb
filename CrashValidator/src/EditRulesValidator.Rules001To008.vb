Imports System.Text.RegularExpressions

Partial Public Class EditRulesValidator

    'All methods dedicated to running the business rue edit rules as defined in the TRIMS application.

    '-------------------------------------------------------------------------------------------------------------
#Region "Group A validation rules"

    '    Validation rule A001
    '    Published on 2013-1-25
    '    Rule Type: Acceptance-level validation rule
    'Condition
    '    First_Harmful_Event_800_ is not equal to "Vehicle in Transport (Not Parked)"
    '    Applies only when:
    '        Trafficway_Class is "Interstate", "Other freeway/expressway", "Other principal arterial", or "Minor arterial"
    '        Number_of_Lanes is "1", "2", "3", "4", "5", "6", "7", "8", "9 or more", or not equal to "Not Recorded"
    'Error or warning message
    '    For each motor vehicle or commercial motor vehicle entity that meets these criteria:
    '        Trafficway_Description_1604_ is "Not Applicable"
    '        Present
    'Disposition
    '    Error - Acceptance

    Private Function ApplyValidationRule001(ByRef c As FullTraffic.CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' Every rule starts from a fresh result with empty texts, so later concatenation never
        ' meets Nothing. Each message is added with vbCrLf in front of it, so a non-empty text
        ' always begins with a line break.
        Dim ret As New EditRuleValidationResults()
        ret.ErrorText = String.Empty
        ret.WarningText = String.Empty

        Try
            ' Only a TrafficwayClassType of 1 is checked; any other value returns an empty result.
            ' A missing CaseSummary, CrashSummary or CrashClassification raises an exception here,
            ' which the Catch passes on.
            If (c.CaseSummary.CrashSummary.CrashClassification.TrafficwayClassType = 1) Then
                If (Not c.MotorVehicle Is Nothing) Then
                    ' Motor vehicles and commercial vehicles sit in separate lists and are checked
                    ' by separate loops. Entries that are Nothing, or that lack
                    ' VehicleInformation, are skipped.
                    For Each mv In c.MotorVehicle
                        If (Not mv Is Nothing) Then
                            If (Not mv.VehicleInformation Is Nothing) Then
                                ' A vehicle fails only when TrafficwayDescription has no value at
                                ' all; any recorded value passes.
                                If (mv.VehicleInformation.TrafficwayDescription.HasValue = False) Then
                                    'error or warning

                                    Dim vIDDescription As String = "VehicleID " & mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString()

                                    ' For acceptance rules, Exit For stops at the first failing
                                    ' vehicle in this list, so each list gives at most one error.
                                    ' Warnings keep looping and add one line per failing vehicle.
                                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                                        'error
                                        ret.ErrorText = ret.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & vIDDescription & "): " & r.RuleSummary
                                        ' CountOfErrors and CountOfWarnings must go up by one for
                                        ' each line added to the matching text.
                                        ret.CountOfErrors += 1
                                        'quit
                                        Exit For
                                    Else
                                        'warning
                                        ret.WarningText = ret.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & vIDDescription & "): " & r.RuleSummary
                                        ret.CountOfWarnings += 1
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
                ' This list is checked even after the motor vehicle loop has reported, so one
                ' crash can carry two errors, one from each list.
                If (Not c.CommercialVehicle Is Nothing) Then
                    For Each mv In c.CommercialVehicle
                        If (Not mv Is Nothing) Then
                            If (Not mv.VehicleInformation Is Nothing) Then
                                If (mv.VehicleInformation.TrafficwayDescription.HasValue = False) Then
                                    'error or warning

                                    Dim vIDDescription As String = "VehicleID " & mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString()

                                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                                        'error
                                        ret.ErrorText = ret.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & vIDDescription & "): " & r.RuleSummary
                                        ret.CountOfErrors += 1
                                        'quit
                                        Exit For
                                    Else
                                        'warning
                                        ret.WarningText = ret.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & vIDDescription & "): " & r.RuleSummary
                                        ret.CountOfWarnings += 1
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Any exception from the checks goes to ThrowValidatorException; ret is returned only
            ' if that call returns normally.
            ThrowValidatorException(ex)
        End Try

        Return ret
    End Function


    '    Validation rule A002
    '    Published on 2013-1-25
    '    Rule Type: Acceptance-level validation rule
    'Condition
    '    None
    'Error or warning message
    '    If First_Harmful_Event_800_ is "Pedestrian", then There must at least one nonmotorist entity where Nonmotorist_Type_1209_ is either "Pedestrian (Non-Occupant)" or "Other Pedestrian"
    'Disposition
    '    Error - Acceptance

    Private Function ApplyValidationRule002(ByRef c As FullTraffic.CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' pe stays False when Nonmotorist is Nothing or empty, and that case produces the message.
        Dim pe As Boolean = False
        Dim ret As New EditRuleValidationResults()
        ret.ErrorText = String.Empty
        ret.WarningText = String.Empty

        Try
            'condition
            If (c.CaseSummary.CrashSummary.FirstHarmfulEvent = 9) Then
                'pedestrian

                pe = False
                'error or warning message
                If (Not c.Nonmotorist Is Nothing) Then
                    ' The first qualifying nonmotorist ends the search, so further or duplicate
                    ' matches change nothing.
                    For Each nm In c.Nonmotorist
                        If (Not nm Is Nothing) Then
                            ' NonmotoristPersonalInformation is read without a Nothing check here.
                            ' A nonmotorist without it raises an exception that the Catch passes
                            ' on. Or evaluates both comparisons.
                            If (nm.NonmotoristPersonalInformation.PersonType = FullTraffic.typePersonPersonType.Pedestrian) Or (nm.NonmotoristPersonalInformation.PersonType = FullTraffic.typePersonPersonType.OtherPedestrian) Then
                                pe = True
                                Exit For
                            End If
                        End If
                    Next
                End If
                ' At most one message per crash, with no person or vehicle id, however many
                ' nonmotorists there are.
                If (pe = False) Then
                    'no pedestrians - error or warning

                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                        'error
                        ret.ErrorText = ret.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfErrors += 1
                    Else
                        'warning
                        ret.WarningText = ret.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfWarnings += 1
                    End If
                End If
            End If
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return ret
    End Function


    '    Validation rule A003
    '    Published on 2013-1-25
    '    Rule Type: Acceptance-level validation rule
    'Condition
    '    None
    'Error or warning message
    '    If First_Harmful_Event_800_ is "Pedestrian Conveyance", then There must be at least one nonmotorist entity where Nonmotorist_Type_1209_ is "Other Pedestrian", "Occupant Of Non-Motor Vehicle Transportation Device", or "Unknown"
    'Disposition
    '    Error - Acceptance

    Private Function ApplyValidationRule003(ByRef c As FullTraffic.CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' pce stays False when Nonmotorist is Nothing or empty, and that case produces the
        ' message.
        Dim pce As Boolean = False
        Dim ret As New EditRuleValidationResults()
        ret.ErrorText = String.Empty
        ret.WarningText = String.Empty

        Try
            'condition
            If (c.CaseSummary.CrashSummary.FirstHarmfulEvent = 11) Then
                'pedestrian conveyance

                pce = False
                'error or warning message
                If (Not c.Nonmotorist Is Nothing) Then
                    For Each nm In c.Nonmotorist
                        If (Not nm Is Nothing) Then
                            ' Nonmotorists without personal information are skipped here and do
                            ' not raise an exception.
                            If (Not nm.NonmotoristPersonalInformation Is Nothing) Then
                                ' Any of the three person types is enough, and each branch exits
                                ' at once, so the order of the tests does not matter.
                                If (nm.NonmotoristPersonalInformation.PersonType = FullTraffic.typePersonPersonType.OtherPedestrian) Then
                                    pce = True
                                    Exit For
                                ElseIf (nm.NonmotoristPersonalInformation.PersonType = FullTraffic.typePersonPersonType.OccupantOfNonMotorVehicleTransportationDevice) Then
                                    pce = True
                                    Exit For
                                ElseIf (nm.NonmotoristPersonalInformation.PersonType = FullTraffic.typePersonPersonType.Unknown) Then
                                    pce = True
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
                If (pce = False) Then
                    'no pedestrian conveyance - error or warning

                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                        'error
                        ret.ErrorText = ret.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfErrors += 1
                    Else
                        'warning
                        ret.WarningText = ret.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfWarnings += 1
                    End If
                End If
            End If
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return ret
    End Function


    '    Validation rule A004
    '    Published on 2013-1-25
    '    Rule Type: Acceptance-level validation rule
    'Condition
    '    First_Harmful_Event_800_ is not equal to "Animal"
    'Error or warning message
    '    Must be equal to 0
    'Disposition
    '    Error - Acceptance

    Private Function ApplyValidationRule004(ByRef c As FullTraffic.CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' rule True means the crash passed.
        Dim rule As Boolean = False
        Dim ret As New EditRuleValidationResults()
        ret.ErrorText = String.Empty
        ret.WarningText = String.Empty

        Try
            'condition
            If (c.CaseSummary.CrashSummary.FirstHarmfulEvent = 14) Then
                'not animal

                rule = False
                'condition
                If (c.CaseSummary.CrashSummary.MannerOfCrashCollisionImpact <> 88) Then
                    'not not applicable - rule passed

                    rule = True
                End If

                ' Fails only when FirstHarmfulEvent is 14 and MannerOfCrashCollisionImpact is 88.
                ' Any other manner passes.
                If (rule = False) Then
                    'rule not passed; invoke an notification

                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                        'error
                        ret.ErrorText = ret.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfErrors += 1
                    Else
                        'warning
                        ret.WarningText = ret.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfWarnings += 1
                    End If
                End If
            End If
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return ret
    End Function


    '    Validation rule A005
    '    Published on 2013-1-25
    '    Rule Type: Acceptance-level validation rule
    'Condition
    '    Manner_Of_Crash_Collision_Impact_1500_ is not equal to "Not Applicable"
    'Error or warning message
    '    Must be equal to 14
    'Disposition
    '    Error - Acceptance

    Private Function ApplyValidationRule005(ByRef c As FullTraffic.CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' This is the reverse of A004. It fails when MannerOfCrashCollisionImpact is anything
        ' other than 88 and FirstHarmfulEvent is not 14. Taken together: an event of 14 needs a
        ' manner other than 88, and a manner other than 88 needs an event of 14. For example,
        ' event 14 with manner 88 fails A004, and event 9 with manner 2 fails A005.
        Dim rule As Boolean = False
        Dim ret As New EditRuleValidationResults()
        ret.ErrorText = String.Empty
        ret.WarningText = String.Empty

        Try
            'condition
            If (c.CaseSummary.CrashSummary.MannerOfCrashCollisionImpact <> 88) Then
                'not not applicable

                rule = False
                'test condition
                If (c.CaseSummary.CrashSummary.FirstHarmfulEvent = 14) Then
                    'animal - rule passed

                    rule = True
                End If

                If (rule = False) Then
                    'rule not passed; invoke an notification

                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                        'error
                        ret.ErrorText = ret.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfErrors += 1
                    Else
                        'warning
                        ret.WarningText = ret.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfWarnings += 1
                    End If
                End If
            End If
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return ret
    End Function


    '    Validation rule A006
    '    Published on 2013-1-25
    '    Rule Type: Acceptance-level validation rule
    'Condition
    '    First_Harmful_Event_800_ is "Motor Vehicle in Transport (Not Parked)"
    'Error or warning message
    '    There must be at least one motor vehicle in transport entity where Vehicle_Action_Prior_To_Crash_1602_ is "Traveling On Left Side Of Roadway"
    'Disposition
    '    Error - Acceptance

    Private Function ApplyValidationRule006(ByRef c As FullTraffic.CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' rule becomes True at the first vehicle, in either list, whose VehicleAction equals 12.
        Dim rule As Boolean = False
        Dim tVehicle As Integer = -1
        Dim ret As New EditRuleValidationResults()
        ret.ErrorText = String.Empty
        ret.WarningText = String.Empty

        Try
            'condition
            If (c.CaseSummary.CrashSummary.FirstHarmfulEvent = 15) Then
                'motor vehicle in transport (not parked)

                rule = False
                'error or warning message
                If (rule = False) Then
                    If (Not c.MotorVehicle Is Nothing) Then
                        For Each mv In c.MotorVehicle
                            If (Not mv Is Nothing) Then
                                If (Not mv.VehicleInformation Is Nothing) Then
                                    ' VehicleAction is nullable. Vehicles with no action recorded
                                    ' never satisfy the rule, but they do not stop the search.
                                    If (Not mv.VehicleInformation.VehicleAction Is Nothing) Then
                                        If (mv.VehicleInformation.VehicleAction = 12) Then
                                            'left side of roadway - rule pass
                                            rule = True
                                            Exit For
                                        End If
                                    Else
                                        rule = False
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
                ' The commercial list is searched only when no motor vehicle matched.
                If (rule = False) Then
                    If (Not c.CommercialVehicle Is Nothing) Then
                        For Each mv In c.CommercialVehicle
                            If (Not mv Is Nothing) Then
                                If (Not mv.VehicleInformation Is Nothing) Then
                                    If (Not mv.VehicleInformation.VehicleAction Is Nothing) Then
                                        If (mv.VehicleInformation.VehicleAction = 12) Then
                                            'left side of roadway - rule pass
                                            rule = True
                                            Exit For
                                        End If
                                    Else
                                        rule = False
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If

                ' One message per crash, with no vehicle id, because the rule asks whether any
                ' vehicle matches.
                If (rule = False) Then
                    'rule not passed - error or warning

                    'issue error or warning
                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                        'error
                        ret.ErrorText = ret.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfErrors += 1
                    Else
                        'warning
                        ret.WarningText = ret.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfWarnings += 1
                    End If
                End If
            End If
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return ret
    End Function


    '    Validation rule A007
    '    Published on 2013-1-25
    '    Rule Type: Acceptance-level validation rule
    'Condition
    '    First_Harmful_Event_800_ is "Work Zone Maintenance Equipment"
    'Error or warning message
    '    Work_Zone_Related_2200_ is "Yes" and If Work_Zone_Related_2200_ is "Yes" and:
    '        Location_Of_Crash_Relative_To_Work_Zone_2202_ is not "Not Applicable" and
    '        Type_Of_Work_Zone_2204_ is not "Not Applicable" and
    '        Worker_Presence_2205_ is not "Not Applicable" and
    '        Law_Enforcement_Presence_2206_ is not "Not Applicable"
    'Disposition
    '    Error – Acceptance

    Private Function ApplyValidationRule007(ByRef c As FullTraffic.CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' pe starts True, and each And below adds one more requirement, so all five fields must
        ' pass.
        Dim pe As Boolean = False
        Dim tVehicle As Integer = -1
        Dim ret As New EditRuleValidationResults()
        ret.ErrorText = String.Empty
        ret.WarningText = String.Empty

        Try
            'condition
            If (c.CaseSummary.CrashSummary.FirstHarmfulEvent = 17) Then
                'workzone? maintenance equip

                pe = True
                'error or warning message
                pe = pe And (c.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone.HasValue AndAlso c.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone = 2)
                ' HasValue AndAlso makes a missing value fail just like 88 does, and it keeps
                ' Nothing out of the comparison. WorkZoneRelated must itself be present, or an
                ' exception reaches the Catch. And does not short-circuit, but each operand is
                ' guarded on its own.
                pe = pe And (c.CaseSummary.CrashSummary.WorkZoneRelated.LocationOfCrashRelativeToWorkZone.HasValue AndAlso c.CaseSummary.CrashSummary.WorkZoneRelated.LocationOfCrashRelativeToWorkZone <> 88)
                pe = pe And (c.CaseSummary.CrashSummary.WorkZoneRelated.TypeOfWorkZone.HasValue AndAlso c.CaseSummary.CrashSummary.WorkZoneRelated.TypeOfWorkZone <> 88)
                pe = pe And (c.CaseSummary.CrashSummary.WorkZoneRelated.WorkerPresence.HasValue AndAlso c.CaseSummary.CrashSummary.WorkZoneRelated.WorkerPresence <> 88)
                pe = pe And (c.CaseSummary.CrashSummary.WorkZoneRelated.LawEnforcementPresence.HasValue AndAlso c.CaseSummary.CrashSummary.WorkZoneRelated.LawEnforcementPresence <> 88)
                If (pe = False) Then
                    'not passed - error or warning

                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                        'error
                        ret.ErrorText = ret.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfErrors += 1
                    Else
                        'warning
                        ret.WarningText = ret.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfWarnings += 1
                    End If
                End If
            End If
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return ret
    End Function


    '    Validation rule A008
    '    Published on 2013-1-25
    '    Rule Type: Acceptance-level validation rule
    'Condition
    '    Relation_To_Junction_Specific_Location_1405_ is "Entrance To/Exit From Ramp", "Interchange Area", "Intersection", "Intersection Related", "Non-Intersection", "Non-Intersection Related", "On Roadway Shoulder", or "Within Median"
    'Error or warning message
    '    Type_Of_Intersection_1406_ must be "Not An Intersection"
    'Disposition
    '    Error  – Acceptance

    Private Function ApplyValidationRule008(ByRef c As FullTraffic.CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim ruleFail As Boolean = False
        ' condition stays -1 when RelationToJunction is Nothing or CrashSpecificLocation has no
        ' value. -1 matches no listed code, so such crashes pass.
        Dim condition As Integer = -1
        Dim ret As New EditRuleValidationResults()
        ret.ErrorText = String.Empty
        ret.WarningText = String.Empty

        Try
            'condition
            If ((Not c.CaseSummary.CrashSummary.RelationToJunction Is Nothing) AndAlso _
                (c.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation.HasValue = True)) Then
                condition = CInt(c.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation.Value)
            End If

            ' Only codes 1 and 4 through 14 trigger the intersection check; 2, 3 and any other
            ' value pass.
            ruleFail = (condition = 1) Or _
                (condition = 4) Or _
                (condition = 5) Or _
                (condition = 6) Or _
                (condition = 7) Or _
                (condition = 8) Or _
                (condition = 9) Or _
                (condition = 10) Or _
                (condition = 11) Or _
                (condition = 12) Or _
                (condition = 13) Or _
                (condition = 14)
            If (ruleFail) Then
                'intesrsection - check criteria

                ruleFail = False

                ' A missing TypeOfIntersection becomes -1, which never equals NotAnIntersection,
                ' so a missing value fails. For example, CrashSpecificLocation 4 with no
                ' TypeOfIntersection gives -1 <> NotAnIntersection, which is an error. IIf
                ' evaluates both branches and returns Object, so the comparison is late-bound.
                ruleFail = (IIf(c.CaseSummary.CrashSummary.TypeOfIntersection.HasValue = True, c.CaseSummary.CrashSummary.TypeOfIntersection, -1) <> FullTraffic.typeCaseSummaryCrashSummaryTypeOfIntersection.NotAnIntersection)

                If (ruleFail = True) Then
                    'error

                    If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                        'error
                        ret.ErrorText = ret.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfErrors += 1
                    Else
                        'warning
                        ret.WarningText = ret.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        ret.CountOfWarnings += 1
                    End If
                End If
            End If

        Catch ex As Exception
            ' Exceptions here mostly come from a missing CaseSummary or CrashSummary; ret is
            ' returned only if ThrowValidatorException returns.
            ThrowValidatorException(ex)
        End Try

        Return ret
    End Function

#End Region
    '-------------------------------------------------------------------------------------------------------------

End Class
