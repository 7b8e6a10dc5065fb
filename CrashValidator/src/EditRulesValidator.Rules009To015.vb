' Implements crash edit rules 009 through 015 as private methods of EditRulesValidator. Each
' method takes a crash record and a rule definition and returns a new EditRuleValidationResults.
' Every method works in two stages: a guard decides whether the rule applies to the crash, and
' only then a test over the crash summary, its vehicles or its people decides whether to report. A
' report is an error line counted in CountOfErrors when the rule type is Acceptance, and a warning
' line counted in CountOfWarnings otherwise, so each call yields at most one message. Rules 009 to
' 011 cross-check type of intersection against relation-to-junction location, 012 checks that a
' school-bus-related crash has a school bus, and 013 to 015 reconcile crash severity with the
' injury statuses of individual people.
Option Strict Off
Option Explicit On


Partial Public Class EditRulesValidator

    ''' <summary>
    ''' Rule 009 applies only to crashes whose type of intersection is 1, and reports when the
    ''' junction's specific location code is 2 or 3.
    ''' </summary>
    Private Function ApplyValidationRule009(ByRef c As CrashesCrash, _
                                            ByRef r As ValidationRule) As EditRuleValidationResults

        Dim ruleApplies As Boolean = False
        Dim crashSpecificLocation As Integer = -1
        ' A fresh result per call means both counts start at zero and both texts start empty, so
        ' the concatenations below build on an empty string rather than Nothing.
        Dim result As EditRuleValidationResults = New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            ' AndAlso short-circuits after HasValue, so a crash with no recorded type of
            ' intersection is simply outside this rule.
            ruleApplies = (c.CaseSummary.CrashSummary.TypeOfIntersection.HasValue AndAlso _
                           c.CaseSummary.CrashSummary.TypeOfIntersection = 1)
            If ruleApplies Then
                Dim conditionFound As Boolean = False
                ' Both location checks repeat the null test on RelationToJunction, so a crash
                ' without a junction record never matches. The second check runs only when the
                ' first failed, which makes the pair an either-or test of codes 2 and 3.
                conditionFound = (c.CaseSummary.CrashSummary.RelationToJunction IsNot Nothing AndAlso _
                                  c.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation.HasValue AndAlso _
                                  c.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation = 2)
                If Not conditionFound Then
                    conditionFound = (c.CaseSummary.CrashSummary.RelationToJunction IsNot Nothing AndAlso _
                                      c.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation.HasValue AndAlso _
                                      c.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation = 3)
                End If
                ' Here finding the condition is the violation. For example, type 1 with location 3
                ' fails the first check, passes the second, and is reported.
                If conditionFound Then
                    ' The rule's type alone decides severity: Acceptance rules produce errors, and
                    ' every other rule type produces warnings.
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        ' Each message starts with vbCrLf, so results from several rules can be
                        ' joined into one line per message. The wording comes entirely from the
                        ' rule's SourceRuleID and RuleSummary.
                        result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfErrors += 1
                    Else
                        result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfWarnings += 1
                    End If
                End If
            End If

        Catch ex As Exception
            ' The exception is handed to ThrowValidatorException instead of being recorded in the
            ' result. The Return below is reached on this path only if that call returns normally.
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Rule 010 is the converse of rule 009. It applies when the specific location is 2 or 3, and
    ''' reports when the type of intersection falls outside codes 2 through 8.
    ''' </summary>
    Private Function ApplyValidationRule010(ByRef c As CrashesCrash, _
                                            ByRef r As ValidationRule) As EditRuleValidationResults

        Dim ruleApplies As Boolean = False
        Dim typeOfIntersection As Integer = -1
        Dim crashSpecificLocation As Integer = -1
        Dim result As EditRuleValidationResults = New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            ' The location stays -1 when the junction record or its location is missing. That
            ' matches neither 2 nor 3, so such crashes are outside this rule.
            If c.CaseSummary.CrashSummary.RelationToJunction IsNot Nothing AndAlso _
                    c.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation.HasValue Then
                crashSpecificLocation = c.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation.Value
            End If
            ruleApplies = ((crashSpecificLocation = 2) Or _
                           (crashSpecificLocation = 3))
            If ruleApplies Then
                Dim conditionFound As Boolean = False
                ' IIf evaluates both branches before choosing, which does no harm here because
                ' reading TypeOfIntersection has no side effects. A missing type becomes -1, and
                ' CInt converts the Object result back to Integer.
                Dim intersectionType As Integer = CInt(IIf(Not c.CaseSummary.CrashSummary.TypeOfIntersection.HasValue, -1, c.CaseSummary.CrashSummary.TypeOfIntersection))
                ' This is a violation when the type is none of 2 to 8. For example, location 2
                ' with type 1, type 9 or a missing type (-1) is reported, while location 2 with
                ' type 5 passes.
                conditionFound = (Not (intersectionType = 2) And _
                                  Not (intersectionType = 3) And _
                                  Not (intersectionType = 4) And _
                                  Not (intersectionType = 5) And _
                                  Not (intersectionType = 6) And _
                                  Not (intersectionType = 7) And _
                                  Not (intersectionType = 8))
                If conditionFound Then
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfErrors += 1
                    Else
                        result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfWarnings += 1
                    End If
                End If
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Rule 011 applies when the type of intersection is one of codes 2 to 8. It reports unless the
    ''' specific location is the Intersection or IntersectionRelated enum member.
    ''' </summary>
    Private Function ApplyValidationRule011(ByRef c As CrashesCrash, _
                                            ByRef r As ValidationRule) As EditRuleValidationResults


        Dim ruleApplies As Boolean = False
        Dim result As EditRuleValidationResults = New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            ' A missing type of intersection becomes -1 here, which matches none of the codes
            ' tested next.
            Dim typeOfIntersection As Integer = CInt(IIf(Not c.CaseSummary.CrashSummary.TypeOfIntersection.HasValue, -1, c.CaseSummary.CrashSummary.TypeOfIntersection))
            ' The rule is active for codes 2 through 8 only. A missing type or any other value,
            ' including 1 and 9, leaves it inactive, and nothing is reported.
            ruleApplies = ((typeOfIntersection = 2) Or _
                           (typeOfIntersection = 3) Or _
                           (typeOfIntersection = 4) Or _
                           (typeOfIntersection = 5) Or _
                           (typeOfIntersection = 6) Or _
                           (typeOfIntersection = 7) Or _
                           (typeOfIntersection = 8))

            If ruleApplies Then
                '*IF TYPE OF INTERSECTION NOT 1-Interstate Highway Interchange- OR -9-Unknown- THEN RELATION TO
                'JUNCTION: SPECIFIC LOCATION MUST BE -10-Intersection OR -12-Intersection Related-

                Dim crashSpecificLocation As typeCaseSummaryCrashSummaryRelationToJunctionCrashSpecificLocation = _
                    typeCaseSummaryCrashSummaryRelationToJunctionCrashSpecificLocation.Unknown

                ' The location starts at the enum's Unknown member, so a missing junction record
                ' or location is judged as Unknown.
                If c.CaseSummary.CrashSummary.RelationToJunction IsNot Nothing AndAlso _
                        c.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation.HasValue Then
                    crashSpecificLocation = c.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation.Value
                End If

                ' Anything other than the two accepted members is a violation, including the
                ' Unknown default. For example, type 4 with no junction record is reported.
                Dim conditionFound As Boolean = Not (crashSpecificLocation = typeCaseSummaryCrashSummaryRelationToJunctionCrashSpecificLocation.Intersection) And _
                                                Not (crashSpecificLocation = typeCaseSummaryCrashSummaryRelationToJunctionCrashSpecificLocation.IntersectionRelated)

                If conditionFound Then
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfErrors += 1
                    Else
                        result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfWarnings += 1
                    End If
                End If
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Rule 012 applies to school-bus-related crashes and reports when no vehicle in either vehicle
    ''' collection qualifies as a school bus.
    ''' </summary>
    Private Function ApplyValidationRule012(ByRef c As CrashesCrash, _
                                            ByRef r As ValidationRule) As EditRuleValidationResults

        Dim ruleApplies As Boolean = False
        ' Here conditionFound means a qualifying bus was found. It remains False when both vehicle
        ' collections are Nothing or empty.
        Dim conditionFound As Boolean = False
        Dim result As EditRuleValidationResults = New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            '*SCHOOL BUS DATA. If SCHOOL BUS RELATED is -2-Yes-, then at least one vehicle must have
            'VEHICLE BODY TYPE -7-School Bus-, SPECIAL FUNCTION OF VEHICLE IN OPERATION -3-School Bus-
            'or BUS USE -2-School Bus-
            ruleApplies = (c.CaseSummary.CrashSummary.SchoolBusRelated.HasValue AndAlso _
                           c.CaseSummary.CrashSummary.SchoolBusRelated = 2)
            If ruleApplies Then

                ' Motor vehicles are searched first. A vehicle whose VehicleInformation is Nothing
                ' is skipped altogether, even if its body type or bus use would match.
                If Not (conditionFound) AndAlso (c.MotorVehicle IsNot Nothing) Then
                    For Each mVehicle As typeMotorVehicle In c.MotorVehicle
                        If (Not mVehicle Is Nothing) AndAlso _
                           (Not mVehicle.VehicleInformation Is Nothing) Then
                            'Vehicle is school bus.
                            conditionFound = If((mVehicle.VehicleBodyType = 7) OrElse _
                                                (mVehicle.VehicleInformation.SpecialFunctionOfVehicleInOperation = 3) OrElse _
                                                (mVehicle.BusUse = 2), False)
                            ' The two-argument If returns False when the combined test evaluates
                            ' to Nothing, so each vehicle sets the flag to True or False. The loop
                            ' stops at the first True, so a match is never overwritten by a later
                            ' vehicle.
                            If conditionFound Then
                                Exit For
                            End If
                        End If
                    Next
                End If

                'Also check commercial vehicles for specific bus code.
                If (Not conditionFound) AndAlso _
                        (c.CommercialVehicle IsNot Nothing) Then
                    ' Commercial vehicles, typed as typeMotorVehicle as well, are searched only
                    ' when no motor vehicle matched, using the same three-way test.
                    For Each cVehicle As typeMotorVehicle In c.CommercialVehicle
                        If (Not cVehicle Is Nothing) AndAlso _
                           (Not cVehicle.VehicleInformation Is Nothing) Then
                            'Vehicle is school bus.
                            conditionFound = If((cVehicle.VehicleBodyType = 7) OrElse _
                                                (cVehicle.VehicleInformation.SpecialFunctionOfVehicleInOperation = 3) OrElse _
                                                (cVehicle.BusUse = 2), False)
                            If conditionFound Then
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' The sense is reversed compared with rules 009 to 011: the absence of a bus is
                ' the violation. A school-bus-related crash with no vehicles at all is reported.
                If Not conditionFound Then
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfErrors += 1
                    Else
                        result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfWarnings += 1
                    End If
                End If
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Rule 013 applies to fatal-severity crashes and reports when no motorist or nonmotorist has a
    ''' fatal injury status.
    ''' </summary>
    Private Function ApplyValidationRule013(ByRef c As CrashesCrash, _
                                            ByRef r As ValidationRule) As EditRuleValidationResults

        Dim ruleApplies As Boolean = False
        Dim conditionFound As Boolean = False
        Dim result As EditRuleValidationResults = New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            '*IF CRASH SEVERITY IS -K-Fatal Crash- THEN AT LEAST ONE MOTORIST or NON-MOTORIST MUST HAVE INJURY STATUS 
            'OF -K-Fatal Injury-.
            ruleApplies = (c.CaseSummary.CrashSummary.CrashSeverity.ToString().ToUpper() = "K")
            ' Severity is compared through its upper-cased string form, so the rule applies only
            ' when that text is exactly K.
            If ruleApplies Then
                ' The motorist list comes from GetMotorists. When it returns Nothing, the search
                ' moves straight on to nonmotorists.
                Dim motorists() As typeMotorist = GetMotorists(c)
                If motorists IsNot Nothing Then
                    For Each motorist As typeMotorist In motorists
                        ' A motorist with no injury status leaves conditionFound unchanged.
                        ' Because the loop exits on the first K, the flag is still False at that
                        ' point.
                        If (Not motorist Is Nothing) AndAlso (motorist.MotoristPersonalInformation.InjuryStatus.HasValue) Then
                            conditionFound = (motorist.MotoristPersonalInformation.InjuryStatus.ToString().ToUpper() = "K")
                        End If
                        If conditionFound Then
                            Exit For
                        End If
                    Next
                End If

                'Only check non-motorists if a Fatal Motorist was not already found.
                If Not conditionFound Then
                    ' A Nothing nonmotorist collection leaves conditionFound False, so the rule
                    ' then reports.
                    If c.Nonmotorist IsNot Nothing Then
                        For Each nonmotorist As typeNonmotorist In c.Nonmotorist
                            ' Nonmotorists whose PersonID is 88, or whose personal information is
                            ' missing, are not counted toward finding a fatality.
                            If (Not nonmotorist Is Nothing) AndAlso _
                               (nonmotorist.NonmotoristPersonalInformation IsNot Nothing) AndAlso _
                               (nonmotorist.NonmotoristPersonalInformation.PersonID <> 88) AndAlso _
                               (nonmotorist.NonmotoristPersonalInformation.InjuryStatus.HasValue) Then
                                conditionFound = (nonmotorist.NonmotoristPersonalInformation.InjuryStatus.ToString().ToUpper() = "K")
                            End If
                            If conditionFound Then
                                Exit For
                            End If
                        Next
                    End If
                End If

                ' Reported when nobody matched. A K-severity crash with no motorists and no
                ' nonmotorists is reported as well.
                If Not conditionFound Then
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfErrors += 1
                    Else
                        result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfWarnings += 1
                    End If
                End If
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Rule 014 applies to A-severity crashes. It reports when any person has injury status 0, or
    ''' when nobody has status 1, 2 or 3.
    ''' </summary>
    Private Function ApplyValidationRule014(ByRef c As CrashesCrash, _
                                            ByRef r As ValidationRule) As EditRuleValidationResults

        Dim ruleApplies As Boolean = False
        Dim conditionFound As Boolean = False
        Dim result As EditRuleValidationResults = New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            '*IF CRASH SEVERITY is -A-Serious Injury Crash- THEN NO MOTORIST or NON-MOTORIST MAY HAVE INJURY STATUS
            '-K-Fatal Injury- AND AT LEAST ONE MUST HAVE AN INJURY STATUS OF -A-, -B- or -C-.
            ruleApplies = (c.CaseSummary.CrashSummary.CrashSeverity.ToString().ToUpper() = "A")
            If ruleApplies Then
                ' The three injury flags end True only for the person who stopped the search.
                ' Their combination is tested after both searches.
                Dim hasInjuryA As Boolean = False
                Dim hasInjuryB As Boolean = False
                Dim hasInjuryC As Boolean = False
                Dim hasFatality As Boolean = False

                'Motorists
                Dim motorists() As typeMotorist = GetMotorists(c)
                If motorists IsNot Nothing Then
                    For Each motorist As typeMotorist In motorists
                        ' hasFatality is recomputed for each motorist, and the loop exits on the
                        ' first True. After the loop, it tells whether any motorist has status 0.
                        hasFatality = ((Not motorist Is Nothing) AndAlso _
                                       motorist.MotoristPersonalInformation.InjuryStatus.HasValue AndAlso _
                                       motorist.MotoristPersonalInformation.InjuryStatus = 0)
                        If hasFatality Then
                            Exit For
                        End If
                    Next
                End If

                'Non-motorists.
                If (Not hasFatality) AndAlso _
                   (c.Nonmotorist IsNot Nothing) Then
                    ' Nonmotorists are checked for status 0 only when no motorist had it, so one
                    ' status-0 person is enough.
                    For Each nonmotorist As typeNonmotorist In c.Nonmotorist
                        hasFatality = ((Not nonmotorist Is Nothing) AndAlso _
                                       nonmotorist.NonmotoristPersonalInformation.InjuryStatus.HasValue AndAlso _
                                       nonmotorist.NonmotoristPersonalInformation.InjuryStatus = 0)
                        If hasFatality Then
                            Exit For
                        End If
                    Next
                End If

                'Now see if at least 1 injury exists (but not fatal).
                If Not hasFatality Then
                    'Check motorists first.
                    For Each motorist As typeMotorist In motorists
                        ' The flags are overwritten for each person who has a status, and the
                        ' search stops at the first status of 1, 2 or 3. Because of that stop, a
                        ' later person cannot clear a match.
                        If (Not motorist Is Nothing) AndAlso _
                           motorist.MotoristPersonalInformation.InjuryStatus.HasValue Then
                            hasInjuryA = (motorist.MotoristPersonalInformation.InjuryStatus = 1)
                            hasInjuryB = (motorist.MotoristPersonalInformation.InjuryStatus = 2)
                            hasInjuryC = (motorist.MotoristPersonalInformation.InjuryStatus = 3)

                            If hasInjuryA Or hasInjuryB Or hasInjuryC Then
                                Exit For
                            End If
                        End If
                    Next

                    'Non-motorists.
                    If (Not hasInjuryA And Not hasInjuryB And Not hasInjuryC) AndAlso _
                       (c.Nonmotorist IsNot Nothing) Then
                        ' Nonmotorists are searched for an injury only when no motorist supplied
                        ' one.
                        For Each nonmotorist As typeNonmotorist In c.Nonmotorist
                            If (Not nonmotorist Is Nothing) AndAlso _
                               nonmotorist.NonmotoristPersonalInformation.InjuryStatus.HasValue Then
                                hasInjuryA = (nonmotorist.NonmotoristPersonalInformation.InjuryStatus = 1)
                                hasInjuryB = (nonmotorist.NonmotoristPersonalInformation.InjuryStatus = 2)
                                hasInjuryC = (nonmotorist.NonmotoristPersonalInformation.InjuryStatus = 3)

                                If hasInjuryA Or hasInjuryB Or hasInjuryC Then
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If

                ' For example, motorists with statuses 4 and 2 give no 0 and set hasInjuryB, so
                ' nothing is reported. Statuses 4 and 0 set hasFatality, and the injury search is
                ' skipped, so the crash is reported.
                conditionFound = (hasFatality Or (Not hasInjuryA And Not hasInjuryB And Not hasInjuryC))
                If conditionFound Then
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfErrors += 1
                    Else
                        result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfWarnings += 1
                    End If
                End If
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Rule 015 applies to O-severity crashes and reports when any person has an injury status
    ''' other than 4.
    ''' </summary>
    Private Function ApplyValidationRule015(ByRef c As CrashesCrash, _
                                            ByRef r As ValidationRule) As EditRuleValidationResults

        Dim ruleApplies As Boolean = False
        Dim conditionFound As Boolean = False
        Dim result As EditRuleValidationResults = New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try

            '*IF CRASH SEVERITY is -O-No Injury Crash- THEN EVERY MOTORIST and NON-MOTORIST MUST HAVE AN INJURY 
            'STATUS OF -O-No Injury-.
            ruleApplies = (c.CaseSummary.CrashSummary.CrashSeverity.ToString().ToUpper() = "O")
            If ruleApplies Then
                ' The motorist array comes from GetMotorists. Unlike rules 013 and 014, it is
                ' iterated here without a Nothing check.
                Dim motorists() As typeMotorist = GetMotorists(c)

                'Motorists.
                For Each motorist As typeMotorist In motorists
                    ' People without an injury status are skipped, so they can never cause a
                    ' report. The first status other than 4 sets conditionFound and ends the
                    ' search.
                    If (Not motorist Is Nothing) AndAlso motorist.MotoristPersonalInformation.InjuryStatus.HasValue Then
                        conditionFound = (Not (motorist.MotoristPersonalInformation.InjuryStatus = 4))
                        If conditionFound Then
                            Exit For
                        End If
                    End If
                Next

                'Non-motorists.
                If (Not conditionFound) AndAlso _
                   (c.Nonmotorist IsNot Nothing) Then
                    ' Nonmotorists are examined only when every motorist with a status had 4.
                    For Each nonmotorist As typeNonmotorist In c.Nonmotorist
                        If (Not nonmotorist Is Nothing) AndAlso nonmotorist.NonmotoristPersonalInformation.InjuryStatus.HasValue Then
                            conditionFound = (Not (nonmotorist.NonmotoristPersonalInformation.InjuryStatus = 4))
                            If conditionFound Then
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' For example, motorists at 4 and 4 pass the first loop, and a nonmotorist at 2
                ' then sets conditionFound, so the crash is reported.
                If conditionFound Then
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        result.ErrorText = result.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfErrors += 1
                    Else
                        result.WarningText = result.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfWarnings += 1
                    End If
                End If
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function

End Class
