' Runs edit rules 060 to 066 on one crash record: the first five compare the crash time with a
' window picked by the crash month and a dusk or dark light condition, and the last two compare
' each driver's age with the body type of the vehicle they are linked to. Each rule builds a fresh
' EditRuleValidationResults, adds one line of text and one count per hit, and returns it. The
' rule's RuleType decides whether a hit goes to the error or the warning side. AgeAtCrash is the
' shared age helper for rules 065 and 066. The rules keep no shared state, so the order they are
' called in does not change their results.
Partial Public Class EditRulesValidator

    ''' <summary>
    ''' Rule 060 flags a crash in December, January or February with Dusk light whose time falls
    ''' outside 3:45 PM to 6:15 PM. It returns at most one message. c and r are passed ByRef but are
    ''' only read here.
    ''' </summary>
    Private Function ApplyValidationRule060(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim validationError As Boolean = False
        Dim validationWarning As Boolean = False
        ' -1 matches none of the month tests, so a crash with no date object or no date value
        ' never reaches the time check and returns empty results.
        Dim lMonth As Integer = -1
        ' Both texts start empty so the later &= appends work, and each message then begins with
        ' vbCrLf, so a non-empty text always starts with a line break.
        Dim results As New EditRuleValidationResults : results.ErrorText = String.Empty : results.WarningText = String.Empty

        Try
            'LightCondition Invalid for Month of Crash
            '*******************************************************************
            'Given Month of Crash and LightCondition <A>, Then CrashTime Edits <B>
            ',If CRASH.MONTH = 12 OR 1 OR 2 and  CRASH.LIGHT = 2 (*DUSK*)
            ',then CRASH.CrashTime.CrashTime < 15:45 or CRASH.CrashTime.CrashTime > 18:15
            '*******************************************************************
            If Not c.CaseSummary.CrashSummary.DateAndTimeOfCrash Is Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then
                lMonth = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
            End If
            ' Despite its name, validationError only means the month and light precondition holds;
            ' nothing is reported unless the time test below also passes. A January crash with
            ' Dusk sets it True, while a January crash with any other light value, or with no
            ' light value, leaves it False.
            validationError = (lMonth = 12 Or lMonth = 1 Or lMonth = 2) AndAlso c.CaseSummary.CrashSummary.LightCondition.HasValue AndAlso (c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.Dusk)
            If validationError Then
                '-- reset validation warning flag
                validationWarning = False
                ' Both comparisons are strict, so exactly 3:45 PM or 6:15 PM is inside the window
                ' and is not flagged. A Dusk crash at 5:00 PM is not flagged, while one at 7:00 PM
                ' is. A missing crash time is never flagged. DateAndTimeOfCrash cannot be Nothing
                ' here, because the precondition needed a month taken from it.
                validationWarning = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue AndAlso (c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime < #3:45:00 PM# OrElse c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime > #6:15:00 PM#)

                If validationWarning Then

                    '-- if error then add message to return variable
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        ' The message has the form "* Error (Rule <SourceRuleID>): <RuleSummary>",
                        ' so the rule is identified by its source ID and not by the method name.
                        results.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        results.CountOfErrors += 1
                    Else
                        results.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        results.CountOfWarnings += 1
                    End If

                End If

            End If


        Catch ex As Exception
            ' If ThrowValidatorException returns rather than rethrowing, control falls through and
            ' results is returned as it stood when the exception occurred.
            ThrowValidatorException(ex)
        End Try

        Return results

    End Function

    ''' <summary>
    ''' Rule 061 uses the same steps as rule 060, but for March and November with a Dusk window of
    ''' 4:15 PM to 7:45 PM.
    ''' </summary>
    Private Function ApplyValidationRule061(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim validationError As Boolean = False
        Dim validationWarning As Boolean = False
        Dim lMonth As Integer = -1
        Dim results As New EditRuleValidationResults : results.ErrorText = String.Empty : results.WarningText = String.Empty

        Try
            'LightCondition Invalid for Month of Crash
            '*******************************************************************
            'Given Month of Crash and LightCondition <A>, Then CrashTime Edits <B>
            ',If CRASH.MONTH = 3 OR 11 and CRASH.LIGHT = 2 (*DUSK*)
            ',then CRASH.CrashTime.CrashTime < 16:15 or CRASH.CrashTime.CrashTime > 19:45
            '*******************************************************************

            If Not c.CaseSummary.CrashSummary.DateAndTimeOfCrash Is Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then
                lMonth = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
            End If
            ' A November crash with Dusk meets the precondition. A December crash does not,
            ' because December is handled by rule 060.
            validationError = (lMonth = 3 Or lMonth = 11) AndAlso c.CaseSummary.CrashSummary.LightCondition.HasValue AndAlso (c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.Dusk)
            If validationError Then
                '-- reset validation warning flag
                validationWarning = False
                ' The test is strict at both ends. A Dusk crash in March at 7:45 PM is not
                ' flagged, while one at 7:46 PM is. A crash at 4:00 PM is also flagged, because it
                ' falls before 4:15 PM.
                validationWarning = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue AndAlso (c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime < #4:15:00 PM# OrElse c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime > #7:45:00 PM#)

                If validationWarning Then

                    '-- if error then add message to return variable
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        results.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        results.CountOfErrors += 1
                    Else
                        results.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        results.CountOfWarnings += 1
                    End If

                End If

            End If


        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return results

    End Function

    ''' <summary>
    ''' Rule 062 uses the same steps for April through October with a Dusk window of 5:15 PM to 9:00
    ''' PM. Together with rules 060 and 061, every month from 1 to 12 falls into exactly one Dusk
    ''' rule.
    ''' </summary>
    Private Function ApplyValidationRule062(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim validationError As Boolean = False
        Dim validationWarning As Boolean = False
        Dim lMonth As Integer = -1
        Dim results As New EditRuleValidationResults : results.ErrorText = String.Empty : results.WarningText = String.Empty

        Try
            'LightCondition Invalid for Month of Crash
            '*******************************************************************
            'Given Month of Crash and LightCondition <A>, Then CrashTime Edits <B>
            ',If CRASH.MONTH = 4 OR 5 OR 6 OR 7 OR 8 OR 9 OR 10 and CRASH.LIGHT = 2 (*DUSK*)
            ',then CRASH.CrashTime.CrashTime < 17:15 or CRASH.CrashTime.CrashTime > 21:00
            '*******************************************************************

            If Not c.CaseSummary.CrashSummary.DateAndTimeOfCrash Is Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then
                lMonth = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
            End If
            ' The seven months are listed one by one. With the -1 sentinel, a missing date fails
            ' every comparison.
            validationError = (lMonth = 4 Or lMonth = 5 Or lMonth = 6 Or lMonth = 7 Or lMonth = 8 Or lMonth = 9 Or lMonth = 10) AndAlso c.CaseSummary.CrashSummary.LightCondition.HasValue AndAlso (c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.Dusk)
            If validationError Then
                '-- reset validation warning flag
                validationWarning = False
                ' A July Dusk crash at 9:00 PM is not flagged, but one at 9:01 PM is. A crash at
                ' 5:00 PM is also flagged because it is before 5:15 PM.
                validationWarning = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue AndAlso (c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime < #5:15:00 PM# OrElse c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime > #9:00:00 PM#)

                If validationWarning Then

                    '-- if error then add message to return variable
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        results.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        results.CountOfErrors += 1
                    Else
                        results.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        results.CountOfWarnings += 1
                    End If

                End If

            End If


        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return results

    End Function

    ''' <summary>
    ''' Rule 063 turns the time test around: it flags a dark-light crash from December to March
    ''' whose time falls inside 8:00 AM to 3:00 PM, not outside it.
    ''' </summary>
    Private Function ApplyValidationRule063(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim validationError As Boolean = False
        Dim validationWarning As Boolean = False
        Dim lMonth As Integer = -1
        Dim results As New EditRuleValidationResults : results.ErrorText = String.Empty : results.WarningText = String.Empty

        Try
            'LightCondition Invalid for Month of Crash
            '*******************************************************************
            'Given Month of Crash and LightCondition <A>, Then CrashTime Edits <B>
            ',If CRASH.MONTH = 12 OR 1 OR 2 OR 3 and CRASH.LIGHT = 3 OR 4 OR 5 (*DARK*)
            ',then CRASH.CrashTime.CrashTime > 08:00 and CRASH.CrashTime.CrashTime < 15:00
            '*******************************************************************

            If Not c.CaseSummary.CrashSummary.DateAndTimeOfCrash Is Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then
                lMonth = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
            End If
            ' The month test and the light test are split across two assignments; the second one
            ' keeps the first result through AndAlso, so a month outside the set stops before any
            ' light value is read.
            validationError = (lMonth = 12 Or lMonth = 1 Or lMonth = 2 Or lMonth = 3)
            ' Any of the three dark light values qualifies. Because Or evaluates all three
            ' comparisons, LightCondition.Value is read three times, but this only happens after
            ' HasValue has passed.
            validationError = validationError AndAlso c.CaseSummary.CrashSummary.LightCondition.HasValue AndAlso (c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.DarkButLighted Or c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.DarkAndNotLighted Or c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.DarkWithUnknownLighting)
            If validationError Then
                '-- reset validation warning flag
                validationWarning = False
                ' Both ends are strict, so a dark crash in February at 8:00 AM or at 3:00 PM is
                ' not flagged, while one at 12:30 PM is.
                validationWarning = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime > #8:00:00 AM# AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime < #3:00:00 PM#

                If validationWarning Then

                    '-- if error then add message to return variable
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        results.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        results.CountOfErrors += 1
                    Else
                        results.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        results.CountOfWarnings += 1
                    End If

                End If

            End If


        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return results

    End Function

    ''' <summary>
    ''' Rule 064 does the same as rule 063 for April through October, with a daytime window of 7:00
    ''' AM to 4:00 PM.
    ''' </summary>
    Private Function ApplyValidationRule064(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim validationError As Boolean = False
        Dim validationWarning As Boolean = False
        Dim lMonth As Integer = -1
        Dim results As New EditRuleValidationResults : results.ErrorText = String.Empty : results.WarningText = String.Empty

        Try
            'LightCondition Invalid for Month of Crash
            '*******************************************************************
            'Given Month of Crash and LightCondition <A>, Then CrashTime Edits <B>
            ',If CRASH.MONTH = 4 TO 10 and CRASH.LIGHT = 3 or 4 or 5 (*DARK*)
            ',then CrashTime > 7:00 am and CrashTime < 4:00 pm
            '*******************************************************************

            If Not c.CaseSummary.CrashSummary.DateAndTimeOfCrash Is Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then
                lMonth = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
            End If
            ' The month is tested as a range, 4 to 10 inclusive, and not as a list. The -1
            ' sentinel fails the lower bound, so a missing date never qualifies.
            validationError = (lMonth >= 4 And lMonth <= 10) AndAlso c.CaseSummary.CrashSummary.LightCondition.HasValue AndAlso (c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.DarkButLighted Or c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.DarkAndNotLighted Or c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.DarkWithUnknownLighting)
            If validationError Then
                '-- reset validation warning flag
                validationWarning = False
                ' A dark crash in June at 10:00 AM is flagged. One at exactly 7:00 AM or 4:00 PM
                ' is not, because both ends are strict.
                validationWarning = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime > #7:00:00 AM# AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime < #4:00:00 PM#

                If validationWarning Then

                    '-- if error then add message to return variable
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        results.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        results.CountOfErrors += 1
                    Else
                        results.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        results.CountOfWarnings += 1
                    End If

                End If

            End If


        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return results

    End Function

    ''' <summary>
    ''' Flags each driver aged under 3 whose vehicle has body type 12 to 16, checking
    ''' MotorVehicle and then CommercialVehicle. One entry is added per matching driver, so a
    ''' vehicle with two such drivers counts twice.
    ''' </summary>
    Private Function ApplyValidationRule065(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim validationError As Boolean = False
        Dim validationMessage As String = String.Empty
        Dim blnTooYoung As Boolean = False
        Dim results As New EditRuleValidationResults : results.ErrorText = String.Empty : results.WarningText = String.Empty

        Try

            '************************************************************************************************************************************************************************
            'Vehicle Driver Age<A><B>
            ',If CRASH.VEH.BODY_TYPE = 12 or 13 or 14 or 15 or 16 then
            'CRASH.VEH.SupplementalVehRecords.VEHDRIVER.DRIV_AGE.DRIV_AGE < <A>
            '************************************************************************************************************************************************************************

            If c.MotorVehicle IsNot Nothing Then
                For Each mv As typeMotorVehicle In c.MotorVehicle
                    If mv IsNot Nothing Then
                        Dim iBodyType As Integer = -1
                        ' IIf evaluates both arguments and returns an Object, and CInt turns it
                        ' back into an Integer. A vehicle with no body type gets -1, which no body
                        ' type test matches.
                        iBodyType = CInt(IIf(mv.VehicleBodyType.HasValue, mv.VehicleBodyType, -1))
                        ' Only body types 12 to 16 are checked by this rule. Every other body
                        ' type, and a missing one, is skipped without a message.
                        If iBodyType = 12 Or iBodyType = 13 Or iBodyType = 14 Or iBodyType = 15 Or iBodyType = 16 Then
                            Dim vehicleID As Integer = -1
                            ' A vehicle with no unit number keeps -1. Drivers are then matched
                            ' against -1, and any resulting message reads "VehicleID -1".
                            ' VehicleInformation and VehicleUnitTypeAndNumber are used directly.
                            If Not mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber Is Nothing Then vehicleID = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            ' GetMotorists(c) is called again for each qualifying vehicle, and
                            ' every motorist it returns is tested against this vehicle.
                            For Each m As typeMotorist In GetMotorists(c)
                                ' Only motorists whose PersonType is Driver count; passengers and
                                ' other person types are ignored even when they share the unit
                                ' number.
                                If m IsNot Nothing AndAlso m.MotoristPersonalInformation.PersonType = typePersonPersonType.Driver Then
                                    ' The driver is linked to the vehicle only by equal unit
                                    ' numbers, so the order of the collections plays no part in
                                    ' the match.
                                    If m.MotorVehicleUnitNumberOfPerson = vehicleID Then

                                        Dim dateOfBirth As Date
                                        Dim driverAge As Integer = -1

                                        '-- try to get driver's age from DOB data
                                        If Not m.MotoristPersonalInformation.DateOfBirth Is Nothing AndAlso m.MotoristPersonalInformation.DateOfBirth.BirthDate.HasValue Then
                                            ' The birth date is turned into text and checked with
                                            ' IsDate before it is used.
                                            If IsDate(m.MotoristPersonalInformation.DateOfBirth.BirthDate.ToString) Then
                                                dateOfBirth = m.MotoristPersonalInformation.DateOfBirth.BirthDate
                                                ' The age is counted in full years up to the crash
                                                ' date, or up to today when the crash date is missing.
                                                blnTooYoung = (AgeAtCrash(c, dateOfBirth) < 3)
                                            End If

                                            If blnTooYoung Then
                                                ' The message identifies the vehicle by its unit
                                                ' number. For unit 2, the text reads "VehicleID 2".
                                                validationMessage = "VehicleID " & vehicleID.ToString
                                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                    ' The vehicle is added after the source ID, for
                                                    ' example "* Error (Rule <SourceRuleID> | VehicleID
                                                    ' 2): <RuleSummary>". This lets two hits for the
                                                    ' same rule be told apart by vehicle.
                                                    results.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & validationMessage & "): " & r.RuleSummary
                                                    results.CountOfErrors += 1
                                                Else
                                                    results.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & validationMessage & "): " & r.RuleSummary
                                                    results.CountOfWarnings += 1
                                                End If
                                            End If

                                        End If

                                    End If
                                End If
                            Next

                        End If
                    End If
                Next
            End If


            ' The second pass repeats the first over CommercialVehicle, whose items are read as
            ' typeMotorVehicle. A driver linked to a unit number in this list is checked here with
            ' the same body type and age tests.
            If c.CommercialVehicle IsNot Nothing Then
                For Each mv As typeMotorVehicle In c.CommercialVehicle
                    If mv IsNot Nothing Then
                        Dim iBodyType As Integer = -1
                        iBodyType = CInt(IIf(mv.VehicleBodyType.HasValue, mv.VehicleBodyType, -1))
                        If iBodyType = 12 Or iBodyType = 13 Or iBodyType = 14 Or iBodyType = 15 Or iBodyType = 16 Then
                            Dim vehicleID As Integer = -1
                            If Not mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber Is Nothing Then vehicleID = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            For Each m As typeMotorist In GetMotorists(c)
                                If m IsNot Nothing AndAlso m.MotoristPersonalInformation.PersonType = typePersonPersonType.Driver Then
                                    If m.MotorVehicleUnitNumberOfPerson = vehicleID Then

                                        Dim dateOfBirth As Date
                                        Dim driverAge As Integer = -1

                                        '-- try to get driver's age from DOB data
                                        If Not m.MotoristPersonalInformation.DateOfBirth Is Nothing AndAlso m.MotoristPersonalInformation.DateOfBirth.BirthDate.HasValue Then
                                            If IsDate(m.MotoristPersonalInformation.DateOfBirth.BirthDate.ToString) Then
                                                dateOfBirth = m.MotoristPersonalInformation.DateOfBirth.BirthDate
                                                ' The threshold is 3, so a driver whose computed age
                                                ' is 2 or lower is flagged, and one aged exactly 3
                                                ' is not.
                                                blnTooYoung = (AgeAtCrash(c, dateOfBirth) < 3)
                                            End If

                                            If blnTooYoung Then
                                                validationMessage = "VehicleID " & vehicleID.ToString
                                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                    results.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & validationMessage & "): " & r.RuleSummary
                                                    results.CountOfErrors += 1
                                                Else
                                                    results.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & validationMessage & "): " & r.RuleSummary
                                                    results.CountOfWarnings += 1
                                                End If
                                            End If

                                        End If

                                    End If
                                End If
                            Next

                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ' As in the time rules, if ThrowValidatorException returns, the method returns
            ' whatever messages were added before the exception.
            ThrowValidatorException(ex)
        End Try

        Return results

    End Function

    ''' <summary>
    ''' Flags drivers aged under 16 for the listed body types, using the same matching and
    ''' messages as rule 065.
    ''' </summary>
    Private Function ApplyValidationRule066(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        ' Apart from the body type list and the age threshold of 16, the steps below match rule
        ' 065 one for one.
        Dim validationError As Boolean = False
        Dim validationMessage As String = String.Empty
        Dim blnTooYoung As Boolean = False
        Dim results As New EditRuleValidationResults : results.ErrorText = String.Empty : results.WarningText = String.Empty

        Try

            '************************************************************************************************************************************************************************
            'Vehicle Type with Person Driving Age<A><B>
            ',If CRASH.VEH.BODY_TYPE = 1 or 2 or 3 or 4 or 5 or 6 or 7 or 8 or 9 or 10 or 11 or 17 or 18 or 97 then
            'CRASH.VEH.VROADUSER.PERS_AGE < <A>, 16
            'RoadUser: Vehicle Driver age does not match vehicle type
            '************************************************************************************************************************************************************************

            If c.MotorVehicle IsNot Nothing Then
                For Each mv As typeMotorVehicle In c.MotorVehicle
                    If mv IsNot Nothing Then
                        Dim iBodyType As Integer = -1
                        iBodyType = CInt(IIf(mv.VehicleBodyType.HasValue, mv.VehicleBodyType, -1))
                        ' The list is 1 to 11, 17, 18 and 97. It shares no value with rule 065's
                        ' 12 to 16, so any one vehicle is tested by at most one of the two rules.
                        ' A missing body type (-1) is in neither list.
                        If iBodyType = 1 Or iBodyType = 2 Or iBodyType = 3 Or iBodyType = 4 Or iBodyType = 5 Or iBodyType = 6 Or iBodyType = 7 Or iBodyType = 8 Or iBodyType = 9 Or iBodyType = 10 Or iBodyType = 11 Or iBodyType = 17 Or iBodyType = 18 Or iBodyType = 97 Then
                            Dim vehicleID As Integer = -1
                            ' As in rule 065, a missing unit number leaves -1, and the driver must
                            ' carry that same value to be matched.
                            If Not mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber Is Nothing Then vehicleID = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            For Each m As typeMotorist In GetMotorists(c)
                                If m IsNot Nothing AndAlso m.MotoristPersonalInformation.PersonType = typePersonPersonType.Driver Then
                                    If m.MotorVehicleUnitNumberOfPerson = vehicleID Then

                                        Dim dateOfBirth As Date
                                        Dim driverAge As Integer = -1

                                        '-- try to get driver's age from DOB data
                                        If Not m.MotoristPersonalInformation.DateOfBirth Is Nothing AndAlso m.MotoristPersonalInformation.DateOfBirth.BirthDate.HasValue Then
                                            If IsDate(m.MotoristPersonalInformation.DateOfBirth.BirthDate.ToString) Then
                                                dateOfBirth = m.MotoristPersonalInformation.DateOfBirth.BirthDate
                                                ' Full years up to the crash date are counted, so a
                                                ' driver is flagged until the 16th birthday.
                                                blnTooYoung = (AgeAtCrash(c, dateOfBirth) < 16)
                                            End If

                                            ' The entry is added once for each matching driver,
                                            ' and each entry names the vehicle's unit number.
                                            If blnTooYoung Then
                                                validationMessage = "VehicleID " & vehicleID.ToString
                                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                    results.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & validationMessage & "): " & r.RuleSummary
                                                    results.CountOfErrors += 1
                                                Else
                                                    results.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & validationMessage & "): " & r.RuleSummary
                                                    results.CountOfWarnings += 1
                                                End If
                                            End If

                                        End If

                                    End If
                                End If
                            Next

                        End If
                    End If
                Next
            End If


            ' The commercial list gets the same tests, so a driver aged 15 linked to a commercial
            ' unit with body type 1 is flagged here.
            If c.CommercialVehicle IsNot Nothing Then
                For Each mv As typeMotorVehicle In c.CommercialVehicle
                    If mv IsNot Nothing Then
                        Dim iBodyType As Integer = -1
                        iBodyType = CInt(IIf(mv.VehicleBodyType.HasValue, mv.VehicleBodyType, -1))
                        If iBodyType = 1 Or iBodyType = 2 Or iBodyType = 3 Or iBodyType = 4 Or iBodyType = 5 Or iBodyType = 6 Or iBodyType = 7 Or iBodyType = 8 Or iBodyType = 9 Or iBodyType = 10 Or iBodyType = 11 Or iBodyType = 17 Or iBodyType = 18 Or iBodyType = 97 Then
                            Dim vehicleID As Integer = -1
                            If Not mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber Is Nothing Then vehicleID = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            For Each m As typeMotorist In GetMotorists(c)
                                If m IsNot Nothing AndAlso m.MotoristPersonalInformation.PersonType = typePersonPersonType.Driver Then
                                    If m.MotorVehicleUnitNumberOfPerson = vehicleID Then

                                        Dim dateOfBirth As Date
                                        Dim driverAge As Integer = -1

                                        '-- try to get driver's age from DOB data
                                        If Not m.MotoristPersonalInformation.DateOfBirth Is Nothing AndAlso m.MotoristPersonalInformation.DateOfBirth.BirthDate.HasValue Then
                                            If IsDate(m.MotoristPersonalInformation.DateOfBirth.BirthDate.ToString) Then
                                                dateOfBirth = m.MotoristPersonalInformation.DateOfBirth.BirthDate
                                                ' Under 16 means a computed age of 15 or lower; a
                                                ' driver who turns 16 on the crash date itself
                                                ' counts as 16 and is not flagged.
                                                blnTooYoung = (AgeAtCrash(c, dateOfBirth) < 16)
                                            End If

                                            If blnTooYoung Then
                                                validationMessage = "VehicleID " & vehicleID.ToString
                                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                    results.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & validationMessage & "): " & r.RuleSummary
                                                    results.CountOfErrors += 1
                                                Else
                                                    results.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & validationMessage & "): " & r.RuleSummary
                                                    results.CountOfWarnings += 1
                                                End If
                                            End If

                                        End If

                                    End If
                                End If
                            Next

                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return results

    End Function

    ''' <summary>
    ''' Full years from the birth date to the crash date, or to today when the crash date is missing.
    ''' </summary>
    Private Function AgeAtCrash(ByVal c As CrashesCrash, ByVal dateOfBirth As Date) As Integer
        ' Today's local date is the default. With no crash date, the age used by rules 065 and 066
        ' depends on the day the validation runs.
        Dim refDate As Date = Now.Date
        ' Each level is checked for Nothing before the crash date is used, and .Date drops any
        ' time part so that only calendar days are compared.
        If c.CaseSummary IsNot Nothing AndAlso c.CaseSummary.CrashSummary IsNot Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then refDate = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Date
        ' The plain year difference is used as a first value and is one too high when the birthday
        ' has not yet come that year.
        Dim age As Integer = refDate.Year - dateOfBirth.Year
        ' For a birth on 15 June and a crash on 14 June sixteen years later, the year difference
        ' is 16. The 16th birthday falls after the crash date, so the age becomes 15. For a birth
        ' on 29 February, AddYears gives 28 February in a non-leap year, so the age goes up on
        ' that day.
        If refDate < dateOfBirth.Date.AddYears(age) Then age -= 1
        ' A birth date after the reference date gives a negative age, which is below both
        ' thresholds, so rules 065 and 066 flag that driver.
        Return age
    End Function

End Class
