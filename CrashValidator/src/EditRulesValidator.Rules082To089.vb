' Checks a crash record against eight edit rules, 082 to 089. Each rule requires a coded list,
' whether crash-wide or per vehicle or person, to hold at least one value other than
' NotApplicable. Every method builds its own EditRuleValidationResults with empty ErrorText and
' WarningText. For each failing case it appends one line and raises CountOfErrors or
' CountOfWarnings by one, choosing between them by the rule's RuleType. The per-unit methods walk
' MotorVehicle, CommercialVehicle and Bicycle in that order, so findings appear in that order. Any
' exception raised during a check is passed to ThrowValidatorException.
Partial Public Class EditRulesValidator

    ''' <summary>
    ''' Rule 082 passes when the crash summary's WeatherCondition list has at least one entry that
    ''' is not NotApplicable; otherwise it adds a single crash-level finding with no unit or person
    ''' tag.
    ''' </summary>
    Private Function ApplyValidationRule082(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' Starts False so that a missing or empty list, which never enters the loop body, counts
        ' as a failure.
        Dim b As Boolean = False
        ' A new results object per call, so both counts start at zero and this call returns only
        ' this rule's findings.
        Dim myResults As New EditRuleValidationResults()
        myResults.ErrorText = String.Empty
        myResults.WarningText = String.Empty

        'validate edit rule
        Try

            ' When the list is Nothing the loop is skipped and b stays False, so the rule is
            ' reported rather than an exception raised.
            If Not c.CaseSummary.CrashSummary.WeatherCondition Is Nothing Then
                For Each v As typeCaseSummaryCrashSummaryWeatherCondition In c.CaseSummary.CrashSummary.WeatherCondition
                    ' Each entry overwrites b, so the Exit For on the first True is what preserves
                    ' the pass; {NotApplicable, any other value} ends True on the second entry,
                    ' while {NotApplicable, NotApplicable} ends False and is reported.
                    b = (v <> typeCaseSummaryCrashSummaryWeatherCondition.NotApplicable)
                    If b Then Exit For
                Next
            End If

            If Not b Then
                ' Acceptance rules become errors; every other RuleType falls to the warning
                ' branch.
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    ' Each finding starts with vbNewLine, so the text begins with a line break and
                    ' successive findings stack one per line; a SourceRuleID of 82 would give "*
                    ' Error (Rule 82): " followed by the summary.
                    myResults.ErrorText &= vbNewLine _
                        & "* Error (Rule " & r.SourceRuleID & "): " _
                        & r.RuleSummary
                    myResults.CountOfErrors += 1
                Else
                    myResults.WarningText &= vbNewLine _
                        & "* Warning (Rule " & r.SourceRuleID & "): " _
                        & r.RuleSummary
                    myResults.CountOfWarnings += 1
                End If
            End If

        Catch ex As System.Exception
            ' Dereferencing CaseSummary or CrashSummary when either is Nothing throws inside the
            ' Try and lands here.
            ThrowValidatorException(ex)
        End Try

        ' Reached after a normal run, or if ThrowValidatorException returns instead of throwing;
        ' in a normal run each count equals the number of lines appended to its text.
        Return myResults

    End Function

    ''' <summary>
    ''' Rule 083 applies the 082 pattern to the crash summary's ContributingCircumstancesEnvironment
    ''' list: one entry other than NotApplicable passes, otherwise a single untagged finding is
    ''' added.
    ''' </summary>
    Private Function ApplyValidationRule083(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim b As Boolean = False
        Dim myResults As New EditRuleValidationResults()
        myResults.ErrorText = String.Empty
        myResults.WarningText = String.Empty

        'validate edit rule
        Try

            ' A Nothing list, an empty list and an all-NotApplicable list all leave b False, so
            ' each yields exactly one finding.
            If Not c.CaseSummary.CrashSummary.ContributingCircumstancesEnvironment Is Nothing Then
                For Each v As typeCaseSummaryCrashSummaryContributingCircumstancesEnvironment In c.CaseSummary.CrashSummary.ContributingCircumstancesEnvironment
                    b = (v <> typeCaseSummaryCrashSummaryContributingCircumstancesEnvironment.NotApplicable)
                    If b Then Exit For
                Next
            End If

            ' This rule adds at most one finding per call, so CountOfErrors plus CountOfWarnings
            ' is either 0 or 1.
            If Not b Then
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    myResults.ErrorText &= vbNewLine _
                        & "* Error (Rule " & r.SourceRuleID & "): " _
                        & r.RuleSummary
                    myResults.CountOfErrors += 1
                Else
                    myResults.WarningText &= vbNewLine _
                        & "* Warning (Rule " & r.SourceRuleID & "): " _
                        & r.RuleSummary
                    myResults.CountOfWarnings += 1
                End If
            End If

        Catch ex As System.Exception
            ' A Nothing CaseSummary or CrashSummary surfaces here, not as a finding.
            ThrowValidatorException(ex)
        End Try

        Return myResults

    End Function

    ''' <summary>
    ''' Rule 084 applies the same crash-level test to the crash summary's
    ''' ContributingCircumstancesRoad list.
    ''' </summary>
    Private Function ApplyValidationRule084(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim b As Boolean = False
        Dim myResults As New EditRuleValidationResults()
        myResults.ErrorText = String.Empty
        myResults.WarningText = String.Empty

        'validate edit rule
        Try

            If Not c.CaseSummary.CrashSummary.ContributingCircumstancesRoad Is Nothing Then
                For Each v As typeCaseSummaryCrashSummaryContributingCircumstancesRoad In c.CaseSummary.CrashSummary.ContributingCircumstancesRoad
                    ' For {NotApplicable, NotApplicable, X}, where X is any other value, b turns
                    ' True on the third entry and the loop exits; with X first it exits after one
                    ' entry.
                    b = (v <> typeCaseSummaryCrashSummaryContributingCircumstancesRoad.NotApplicable)
                    If b Then Exit For
                Next
            End If

            ' Only the final b matters, so one finding at most is added whatever the list length.
            If Not b Then
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    myResults.ErrorText &= vbNewLine _
                        & "* Error (Rule " & r.SourceRuleID & "): " _
                        & r.RuleSummary
                    myResults.CountOfErrors += 1
                Else
                    myResults.WarningText &= vbNewLine _
                        & "* Warning (Rule " & r.SourceRuleID & "): " _
                        & r.RuleSummary
                    myResults.CountOfWarnings += 1
                End If
            End If

        Catch ex As System.Exception
            ' Errors are handed on and not turned into findings, so a record that cannot be read
            ' yields no rule text from this method.
            ThrowValidatorException(ex)
        End Try

        Return myResults

    End Function

    ''' <summary>
    ''' Rule 085 checks each vehicle unit whose type is not ParkedVehicle, NonCollisionVehicle or
    ''' Unknown and requires at least one SequenceOfEvents value other than NotApplicable. Each
    ''' failing unit adds one finding tagged with its unit number, so one call can add several.
    ''' </summary>
    Private Function ApplyValidationRule085(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' b is shared by the three vehicle loops; each qualifying unit resets it before its own
        ' scan.
        Dim b As Boolean = False
        Dim myResults As New EditRuleValidationResults()
        myResults.ErrorText = String.Empty
        myResults.WarningText = String.Empty

        'validate edit rule
        Try

            ' Set only when a unit fails; holds the "VehicleID n" tag placed after the rule id in
            ' the message.
            Dim unit As String

            'check motor vehicle
            If Not c.MotorVehicle Is Nothing Then
                For Each m In c.MotorVehicle
                    ' AndAlso short-circuits, so the UnitType comparisons run only after m,
                    ' VehicleInformation and VehicleUnitTypeAndNumber are known not to be Nothing;
                    ' a unit failing any of these tests is skipped without a finding.
                    If Not m Is Nothing AndAlso Not m.VehicleInformation Is Nothing AndAlso Not m.VehicleInformation.VehicleUnitTypeAndNumber Is Nothing AndAlso m.VehicleInformation.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.ParkedVehicle AndAlso m.VehicleInformation.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.NonCollisionVehicle AndAlso m.VehicleInformation.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.Unknown Then
                        ' The reset matters because b may still be True from the previous unit;
                        ' without it, a unit with no events would pass after one that had them.
                        b = False

                        ' A Nothing SequenceOfEvents is treated like an empty one: b stays False
                        ' and the unit is reported.
                        If Not m.VehicleInformation.SequenceOfEvents Is Nothing Then
                            For Each v In m.VehicleInformation.SequenceOfEvents
                                ' Entries are nullable and one without a value is ignored, so
                                ' {Nothing, NotApplicable} still fails while {Nothing, X} for any
                                ' other X passes.
                                If v.HasValue AndAlso Not v Is Nothing AndAlso v.Value <> typeVehicleEvent.NotApplicable Then
                                    b = True
                                    Exit For
                                End If
                            Next
                        End If

                        If Not b Then
                            ' A unit numbered 2 yields "VehicleID 2", giving "* Error (Rule id |
                            ' VehicleID 2): " followed by the summary.
                            unit = "VehicleID " & m.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            ' As in the crash-level rules, non-Acceptance rule types are written
                            ' as warnings.
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                myResults.ErrorText &= vbNewLine _
                                            & "* Error (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                            & r.RuleSummary
                                myResults.CountOfErrors += 1
                            Else
                                myResults.WarningText &= vbNewLine _
                                    & "* Warning (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

            'check commerical vehicle
            If Not c.CommercialVehicle Is Nothing Then
                ' Commercial vehicles get the same test through their own VehicleInformation, and
                ' their findings follow all motor-vehicle findings in the text.
                For Each m In c.CommercialVehicle
                    If Not m Is Nothing AndAlso Not m.VehicleInformation Is Nothing AndAlso Not m.VehicleInformation.VehicleUnitTypeAndNumber Is Nothing AndAlso m.VehicleInformation.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.ParkedVehicle AndAlso m.VehicleInformation.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.NonCollisionVehicle AndAlso m.VehicleInformation.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.Unknown Then
                        ' Reset per commercial unit, since b can carry True over from the last
                        ' motor vehicle checked.
                        b = False

                        If Not m.VehicleInformation.SequenceOfEvents Is Nothing Then
                            For Each v In m.VehicleInformation.SequenceOfEvents
                                If v.HasValue AndAlso Not v Is Nothing AndAlso v.Value <> typeVehicleEvent.NotApplicable Then
                                    b = True
                                    Exit For
                                End If
                            Next
                        End If

                        If Not b Then
                            unit = "VehicleID " & m.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                myResults.ErrorText &= vbNewLine _
                                            & "* Error (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                            & r.RuleSummary
                                myResults.CountOfErrors += 1
                            Else
                                myResults.WarningText &= vbNewLine _
                                    & "* Warning (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfWarnings += 1
                            End If
                        End If
                    End If

                Next
            End If

            'check bicycle
            If Not c.Bicycle Is Nothing Then
                ' Bicycle records hold VehicleUnitTypeAndNumber and SequenceOfEvents directly,
                ' without a VehicleInformation level, but use the same three unit-type exclusions.
                For Each m In c.Bicycle
                    If Not m Is Nothing AndAlso Not m.VehicleUnitTypeAndNumber Is Nothing AndAlso m.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.ParkedVehicle AndAlso m.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.NonCollisionVehicle AndAlso m.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.Unknown Then
                        b = False

                        If Not m.SequenceOfEvents Is Nothing Then
                            For Each v In m.SequenceOfEvents
                                If v.HasValue AndAlso Not v Is Nothing AndAlso v.Value <> typeVehicleEvent.NotApplicable Then
                                    b = True
                                    Exit For
                                End If
                            Next
                        End If

                        If Not b Then
                            ' The unit number is read without a further check because the guard
                            ' above already required VehicleUnitTypeAndNumber to exist.
                            unit = "VehicleID " & m.VehicleUnitTypeAndNumber.UnitNumber
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                myResults.ErrorText &= vbNewLine _
                                            & "* Error (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                            & r.RuleSummary
                                myResults.CountOfErrors += 1
                            Else
                                myResults.WarningText &= vbNewLine _
                                    & "* Warning (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As System.Exception
            ' An exception thrown in a later loop leaves findings from earlier loops in myResults,
            ' which is returned only if this call does not throw.
            ThrowValidatorException(ex)
        End Try

        Return myResults

    End Function

    ''' <summary>
    ''' Rule 086 uses the unit selection of rule 085 but requires each qualifying unit's
    ''' ContributingCircumstancesVehicle list to hold at least one value other than NotApplicable,
    ''' with one finding per failing unit.
    ''' </summary>
    Private Function ApplyValidationRule086(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim b As Boolean = False
        Dim myResults As New EditRuleValidationResults()
        myResults.ErrorText = String.Empty
        myResults.WarningText = String.Empty

        'validate edit rule
        Try

            Dim unit As String

            'check motor vehicle
            If Not c.MotorVehicle Is Nothing Then
                For Each m In c.MotorVehicle
                    ' Parked, non-collision and Unknown units are skipped, as are units without
                    ' VehicleInformation or a unit type record.
                    If Not m Is Nothing AndAlso Not m.VehicleInformation Is Nothing AndAlso Not m.VehicleInformation.VehicleUnitTypeAndNumber Is Nothing AndAlso m.VehicleInformation.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.ParkedVehicle AndAlso m.VehicleInformation.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.NonCollisionVehicle AndAlso m.VehicleInformation.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.Unknown Then
                        b = False

                        ' A Nothing ContributingCircumstancesVehicle list fails the unit in the
                        ' same way as an empty list.
                        If Not m.VehicleInformation.ContributingCircumstancesVehicle Is Nothing Then
                            For Each v In m.VehicleInformation.ContributingCircumstancesVehicle
                                ' Entries without a value are skipped, so only a present value
                                ' other than NotApplicable can set b.
                                If v.HasValue AndAlso Not v Is Nothing AndAlso v.Value <> typeVehicleContributingCircumstancesVehicle.NotApplicable Then
                                    b = True
                                    Exit For
                                End If
                            Next
                        End If

                        ' For two motor vehicles where the first lists only NotApplicable and the
                        ' second lists another value, one finding is written for the first unit
                        ' and the count rises by 1.
                        If Not b Then
                            unit = "VehicleID " & m.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                myResults.ErrorText &= vbNewLine _
                                            & "* Error (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                            & r.RuleSummary
                                myResults.CountOfErrors += 1
                            Else
                                myResults.WarningText &= vbNewLine _
                                    & "* Warning (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

            'check commerical vehicle
            If Not c.CommercialVehicle Is Nothing Then
                For Each m In c.CommercialVehicle
                    ' Commercial units pass the same filter, with b reset for each unit at the
                    ' next step.
                    If Not m Is Nothing AndAlso Not m.VehicleInformation Is Nothing AndAlso Not m.VehicleInformation.VehicleUnitTypeAndNumber Is Nothing AndAlso m.VehicleInformation.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.ParkedVehicle AndAlso m.VehicleInformation.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.NonCollisionVehicle AndAlso m.VehicleInformation.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.Unknown Then
                        b = False

                        If Not m.VehicleInformation.ContributingCircumstancesVehicle Is Nothing Then
                            For Each v In m.VehicleInformation.ContributingCircumstancesVehicle
                                If v.HasValue AndAlso Not v Is Nothing AndAlso v.Value <> typeVehicleContributingCircumstancesVehicle.NotApplicable Then
                                    b = True
                                    Exit For
                                End If
                            Next
                        End If

                        If Not b Then
                            unit = "VehicleID " & m.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                myResults.ErrorText &= vbNewLine _
                                            & "* Error (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                            & r.RuleSummary
                                myResults.CountOfErrors += 1
                            Else
                                myResults.WarningText &= vbNewLine _
                                    & "* Warning (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfWarnings += 1
                            End If
                        End If
                    End If

                Next
            End If

            'check bicycle
            If Not c.Bicycle Is Nothing Then
                For Each m In c.Bicycle
                    ' Bicycles are filtered on their own VehicleUnitTypeAndNumber, which sits
                    ' directly on the record.
                    If Not m Is Nothing AndAlso Not m.VehicleUnitTypeAndNumber Is Nothing AndAlso m.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.ParkedVehicle AndAlso m.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.NonCollisionVehicle AndAlso m.VehicleUnitTypeAndNumber.UnitType <> typeVehicleVehicleUnitTypeAndNumberUnitType.Unknown Then
                        b = False

                        If Not m.ContributingCircumstancesVehicle Is Nothing Then
                            For Each v In m.ContributingCircumstancesVehicle
                                If v.HasValue AndAlso Not v Is Nothing AndAlso v.Value <> typeVehicleContributingCircumstancesVehicle.NotApplicable Then
                                    b = True
                                    Exit For
                                End If
                            Next
                        End If

                        If Not b Then
                            ' Safe to read here because the guard above required
                            ' VehicleUnitTypeAndNumber.
                            unit = "VehicleID " & m.VehicleUnitTypeAndNumber.UnitNumber
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                myResults.ErrorText &= vbNewLine _
                                    & "* Error (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfErrors += 1
                            Else
                                myResults.WarningText &= vbNewLine _
                                    & "* Warning (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As System.Exception
            ' Findings gathered before an exception are kept only if ThrowValidatorException
            ' returns.
            ThrowValidatorException(ex)
        End Try

        Return myResults

    End Function

    ''' <summary>
    ''' Rule 087 differs from 085 and 086: it does not filter by unit type and inspects only units
    ''' whose DamagedAreas list exists and has entries, so a Nothing or empty list produces no
    ''' finding. A unit fails when every listed area is NotApplicable or has no value.
    ''' </summary>
    Private Function ApplyValidationRule087(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim b As Boolean = False
        Dim myResults As New EditRuleValidationResults()
        myResults.ErrorText = String.Empty
        myResults.WarningText = String.Empty

        'validate edit rule
        Try

            Dim unit As String

            'check motor vehicle
            If Not c.MotorVehicle Is Nothing Then
                For Each m In c.MotorVehicle
                    ' The Count > 0 test is what exempts empty lists; without it an empty list
                    ' would leave b False and the unit would be reported.
                    If Not m Is Nothing AndAlso Not m.VehicleInformation Is Nothing AndAlso Not m.VehicleInformation.VehicleDamage Is Nothing AndAlso Not m.VehicleInformation.VehicleDamage.DamagedAreas Is Nothing AndAlso m.VehicleInformation.VehicleDamage.DamagedAreas.Count > 0 Then
                        b = False

                        ' No Nothing check on the list is needed here, since the guard above
                        ' already ensured it exists.
                        For Each d In m.VehicleInformation.VehicleDamage.DamagedAreas
                            ' {NotApplicable, NotApplicable} fails the unit, while {NotApplicable,
                            ' X} for any other X passes on the second entry.
                            If d.HasValue AndAlso Not d Is Nothing AndAlso d.Value <> typeVehicleVehicleDamageDamagedAreas.NotApplicable Then
                                b = True
                                Exit For
                            End If
                        Next

                        If Not b Then
                            ' The unit record is not part of this rule's guard, so a missing one
                            ' gives the bare tag "VehicleID " instead of reading a number through
                            ' Nothing.
                            If m.VehicleInformation.VehicleUnitTypeAndNumber Is Nothing Then
                                unit = "VehicleID "
                            Else
                                unit = "VehicleID " & m.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            End If
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                myResults.ErrorText &= vbNewLine _
                                    & "* Error (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfErrors += 1
                            Else
                                myResults.WarningText &= vbNewLine _
                                    & "* Warning (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

            'check commerical vehicle
            If Not c.CommercialVehicle Is Nothing Then
                For Each m In c.CommercialVehicle
                    ' Commercial units use the same damage-only guard with no unit-type
                    ' exclusions.
                    If Not m Is Nothing AndAlso Not m.VehicleInformation Is Nothing AndAlso Not m.VehicleInformation.VehicleDamage Is Nothing AndAlso Not m.VehicleInformation.VehicleDamage.DamagedAreas Is Nothing AndAlso m.VehicleInformation.VehicleDamage.DamagedAreas.Count > 0 Then
                        b = False

                        For Each d In m.VehicleInformation.VehicleDamage.DamagedAreas
                            If d.HasValue AndAlso Not d Is Nothing AndAlso d.Value <> typeVehicleVehicleDamageDamagedAreas.NotApplicable Then
                                b = True
                                Exit For
                            End If
                        Next

                        If Not b Then
                            If m.VehicleInformation.VehicleUnitTypeAndNumber Is Nothing Then
                                unit = "VehicleID "
                            Else
                                unit = "VehicleID " & m.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            End If
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                myResults.ErrorText &= vbNewLine _
                                    & "* Error (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfErrors += 1
                            Else
                                myResults.WarningText &= vbNewLine _
                                    & "* Warning (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

            'check bicycle
            If Not c.Bicycle Is Nothing Then
                For Each m In c.Bicycle
                    ' Bicycles hold VehicleDamage directly and need a non-empty DamagedAreas list
                    ' to be checked at all.
                    If Not m Is Nothing AndAlso Not m.VehicleDamage Is Nothing AndAlso Not m.VehicleDamage.DamagedAreas Is Nothing AndAlso m.VehicleDamage.DamagedAreas.Count > 0 Then
                        b = False

                        For Each d In m.VehicleDamage.DamagedAreas
                            If d.HasValue AndAlso Not d Is Nothing AndAlso d.Value <> typeVehicleVehicleDamageDamagedAreas.NotApplicable Then
                                b = True
                                Exit For
                            End If
                        Next

                        If Not b Then
                            ' Same fallback as for motor vehicles when a bicycle has no unit type
                            ' record.
                            If m.VehicleUnitTypeAndNumber Is Nothing Then
                                unit = "VehicleID "
                            Else
                                unit = "VehicleID " & m.VehicleUnitTypeAndNumber.UnitNumber
                            End If
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                myResults.ErrorText &= vbNewLine _
                                    & "* Error (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfErrors += 1
                            Else
                                myResults.WarningText &= vbNewLine _
                                    & "* Warning (Rule " & r.SourceRuleID & " | " & unit & "): " _
                                    & r.RuleSummary
                                myResults.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As System.Exception
            ThrowValidatorException(ex)
        End Try

        Return myResults

    End Function

    ''' <summary>
    ''' Rule 088 checks each driver whose PersonID is not 88 and whose DriverActions list exists,
    ''' and requires at least one action other than NotApplicable. Each failing driver adds a
    ''' finding tagged with the PersonID.
    ''' </summary>
    Private Function ApplyValidationRule088(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim b As Boolean = False
        Dim myResults As New EditRuleValidationResults()
        myResults.ErrorText = String.Empty
        myResults.WarningText = String.Empty

        'validate edit rule
        Try

            If Not c.Driver Is Nothing Then
                Dim driver As String

                For Each d In c.Driver
                    ' A driver with PersonID 88, or with a Nothing DriverActions list, is skipped
                    ' entirely, but an empty list is checked and fails because the loop never sets
                    ' b.
                    If Not d Is Nothing AndAlso Not d.MotoristPersonalInformation Is Nothing AndAlso d.MotoristPersonalInformation.PersonID <> 88 AndAlso Not d.DriverActions Is Nothing Then
                        ' Reset per driver so that a pass for one driver cannot hide a failure for
                        ' the next.
                        b = False

                        For Each j In d.DriverActions
                            ' Actions without a value are ignored, so a list holding only such
                            ' entries fails like an empty one.
                            If j.HasValue AndAlso Not j Is Nothing AndAlso j.Value <> typeMotoristDriverActions.NotApplicable Then
                                b = True
                                Exit For
                            End If
                        Next

                        If Not b Then
                            ' PersonID 3 gives the tag "PersonID 3", as in "* Warning (Rule id |
                            ' PersonID 3): " followed by the summary when the rule is not
                            ' Acceptance.
                            driver = "PersonID " & d.MotoristPersonalInformation.PersonID
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                myResults.ErrorText &= vbNewLine _
                                            & "* Error (Rule " & r.SourceRuleID & " | " & driver & "): " _
                                            & r.RuleSummary
                                myResults.CountOfErrors += 1
                            Else
                                myResults.WarningText &= vbNewLine _
                                    & "* Warning (Rule " & r.SourceRuleID & " | " & driver & "): " _
                                    & r.RuleSummary
                                myResults.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As System.Exception
            ' A Nothing record in the Driver list is skipped by the guard, so exceptions reaching
            ' here come from elsewhere in the chain.
            ThrowValidatorException(ex)
        End Try

        Return myResults

    End Function

    ''' <summary>
    ''' Rule 089 applies the 088 pattern to nonmotorists: each one with a PersonID other than 88 and
    ''' an existing NonMotoristActionsOrCircumstancesAtTimeofCrash list needs at least one value
    ''' other than NotApplicable.
    ''' </summary>
    Private Function ApplyValidationRule089(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim b As Boolean = False
        Dim myResults As New EditRuleValidationResults()
        myResults.ErrorText = String.Empty
        myResults.WarningText = String.Empty

        'validate edit rule
        Try

            If Not c.Nonmotorist Is Nothing Then
                Dim nonmotorist As String

                For Each n In c.Nonmotorist
                    ' A Nothing action list or PersonID 88 exempts the person, while an empty list
                    ' is still checked and reported.
                    If Not n Is Nothing AndAlso Not n.NonmotoristPersonalInformation Is Nothing AndAlso n.NonmotoristPersonalInformation.PersonID <> 88 AndAlso Not n.NonMotoristActionsOrCircumstancesAtTimeofCrash Is Nothing Then
                        ' Reset for each nonmotorist, since b is declared once for the whole
                        ' method.
                        b = False

                        For Each a In n.NonMotoristActionsOrCircumstancesAtTimeofCrash
                            ' For {NotApplicable, X} with any other X the person passes; for
                            ' {NotApplicable} alone the person is reported.
                            If a.HasValue AndAlso Not a Is Nothing AndAlso a.Value <> typeNonmotoristActionOrCircumstance.NotApplicable Then
                                b = True
                                Exit For
                            End If
                        Next

                        If Not b Then
                            ' The PersonID tag lets several nonmotorists failing in one crash be
                            ' told apart in the combined text.
                            nonmotorist = "PersonID " & n.NonmotoristPersonalInformation.PersonID
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                myResults.ErrorText &= vbNewLine _
                                            & "* Error (Rule " & r.SourceRuleID & " | " & nonmotorist & "): " _
                                            & r.RuleSummary
                                myResults.CountOfErrors += 1
                            Else
                                myResults.WarningText &= vbNewLine _
                                    & "* Warning (Rule " & r.SourceRuleID & " | " & nonmotorist & "): " _
                                    & r.RuleSummary
                                myResults.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As System.Exception
            ThrowValidatorException(ex)
        End Try

        ' Holds zero or more tagged findings, one per failing nonmotorist.
        Return myResults

    End Function

End Class
