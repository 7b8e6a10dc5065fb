Partial Public Class EditRulesValidator

#Region "Edit Rule Functions - CANNOT be run directly from the db."

#Region "Vehicle Rules - (3600)"
    ''' <summary>
    ''' Flags each motor or commercial vehicle that is towed (Towed = 1) and has a non-empty
    ''' damaged-areas list with no entry from 1 to 17 or Unknown.
    ''' </summary>
    Private Function ApplyValidationRule027(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim e As String = String.Empty
        Dim result As New EditRuleValidationResults()
        ' ErrorText and WarningText start empty, so a crash with nothing flagged returns empty
        ' strings rather than Nothing.
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try
            'Tests if…
            ' Damaged Areas(rest list is 1 to 17, then a “swing to 99”)
            ' Towed = 1 
            'Then error.

            If Not c.MotorVehicle Is Nothing Then
                'examine motorized vehicles
                For Each v In c.MotorVehicle

                    ' Vehicles whose DamagedAreas list is Nothing or empty are skipped here, so
                    ' this rule fires only when areas were entered but none is in range. Towed
                    ' vehicles with no list at all are reported by rule 028 instead. A towed
                    ' vehicle whose list holds only out-of-range values is reported by both rules.
                    If Not v Is Nothing AndAlso Not v.VehicleInformation Is Nothing AndAlso Not v.VehicleInformation.VehicleDamage Is Nothing AndAlso _
                            Not v.VehicleInformation.VehicleDamage.DamagedAreas Is Nothing AndAlso _
                            v.VehicleInformation.VehicleDamage.DamagedAreas.Count > 0 Then

                        Dim hasDamagedAreas As Boolean = False

                        For Each da As Object In v.VehicleInformation.VehicleDamage.DamagedAreas
                            ' Entries that are Nothing or not of the damaged-areas type are
                            ' ignored and leave the flag unchanged.
                            If Not da Is Nothing And TypeOf da Is typeVehicleVehicleDamageDamagedAreas Then
                                Dim daEnum As typeVehicleVehicleDamageDamagedAreas = CType(da, typeVehicleVehicleDamageDamagedAreas)
                                ' Accepts 1 through 17 inclusive, or Unknown. For example, a list
                                ' holding 17 counts as damaged, while a list holding only 18 or 0
                                ' does not.
                                hasDamagedAreas = (daEnum > 0 And daEnum < 18) Or daEnum = typeVehicleVehicleDamageDamagedAreas.Unknown

                                If hasDamagedAreas Then
                                    ' Exit For is what keeps the flag True. hasDamagedAreas is
                                    ' reassigned on every typed entry, so without it a later entry
                                    ' outside the set would reset it to False.
                                    Exit For
                                End If
                            End If
                        Next

                        ' HasValue is tested first, so a vehicle with no towed value is never
                        ' treated as towed.
                        If Not hasDamagedAreas AndAlso v.VehicleInformation.Towed.HasValue AndAlso v.VehicleInformation.Towed = 1 Then
                            ' e is overwritten for each flagged vehicle, so each message names its
                            ' own unit.
                            e = "VehicleID " & v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString

                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                ' Acceptance rules raise errors and every other RuleType raises
                                ' warnings. Each flagged vehicle adds its own line and count, and
                                ' every line starts with CrLf. For example, two towed vehicles
                                ' without a listed area give CountOfErrors 2 and two lines in
                                ' ErrorText.
                                result.ErrorText &= ControlChars.CrLf & "* Error (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                                result.CountOfErrors += 1
                            Else
                                result.WarningText &= ControlChars.CrLf & "* Warning (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                                result.CountOfWarnings += 1
                            End If
                        End If

                    End If


                Next
            End If

            ' Commercial vehicles get the same test as motor vehicles. Both loops write into the
            ' one result, so the counts add across both lists.
            If Not c.CommercialVehicle Is Nothing Then
                'examine commercial vehicles
                For Each v In c.CommercialVehicle

                    If Not v Is Nothing AndAlso Not v.VehicleInformation Is Nothing AndAlso Not v.VehicleInformation.VehicleDamage Is Nothing AndAlso _
                            Not v.VehicleInformation.VehicleDamage.DamagedAreas Is Nothing AndAlso _
                            v.VehicleInformation.VehicleDamage.DamagedAreas.Count > 0 Then

                        Dim hasDamagedAreas As Boolean = False

                        For Each da As Object In v.VehicleInformation.VehicleDamage.DamagedAreas
                            If Not da Is Nothing And TypeOf da Is typeVehicleVehicleDamageDamagedAreas Then
                                Dim daEnum As typeVehicleVehicleDamageDamagedAreas = CType(da, typeVehicleVehicleDamageDamagedAreas)
                                hasDamagedAreas = (daEnum > 0 And daEnum < 18) Or daEnum = typeVehicleVehicleDamageDamagedAreas.Unknown

                                If hasDamagedAreas Then
                                    Exit For
                                End If
                            End If
                        Next


                        If Not hasDamagedAreas AndAlso v.VehicleInformation.Towed.HasValue AndAlso v.VehicleInformation.Towed = 1 Then
                            e = "VehicleID " & v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString

                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                result.ErrorText &= ControlChars.CrLf & "* Error (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                                result.CountOfErrors += 1
                            Else
                                result.WarningText &= ControlChars.CrLf & "* Warning (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                                result.CountOfWarnings += 1
                            End If
                        End If

                    End If

                Next
            End If

        Catch ex As Exception
            ' Any exception raised while walking the record is handed to ThrowValidatorException
            ' instead of escaping the Try directly.
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Reports every towed vehicle with no damaged area from 1 to 17 or Unknown. This includes
    ''' vehicles whose DamagedAreas is Nothing or empty, which rule 027 skips.
    ''' </summary>
    Private Function ApplyValidationRule028(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim e As String = String.Empty
        Dim result As New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        Try
            'Towed = Yes (1)
            'Damage Areas – no value 1-17, then error
            If Not c.MotorVehicle Is Nothing Then
                'examine motorized vehicles
                For Each v In c.MotorVehicle

                    'Checkin Towed first is because my assumption is that less ToweId's will be first vehicles, then Commercial , which will not be damaged areas

                    If Not v Is Nothing AndAlso Not v.VehicleInformation Is Nothing AndAlso v.VehicleInformation.Towed.HasValue AndAlso v.VehicleInformation.Towed = 1 Then


                        'Check Damage Areas

                        Dim hasDamagedAreas As Boolean = False
                        ' A missing or empty list leaves hasDamagedAreas False, so the towed
                        ' vehicle is flagged.
                        If Not v.VehicleInformation.VehicleDamage Is Nothing AndAlso Not v.VehicleInformation.VehicleDamage.DamagedAreas Is Nothing AndAlso v.VehicleInformation.VehicleDamage.DamagedAreas.Count > 0 Then
                            For Each da As Object In v.VehicleInformation.VehicleDamage.DamagedAreas
                                If Not da Is Nothing And TypeOf da Is typeVehicleVehicleDamageDamagedAreas Then
                                    Dim daEnum As typeVehicleVehicleDamageDamagedAreas = CType(da, typeVehicleVehicleDamageDamagedAreas)
                                    hasDamagedAreas = (daEnum > 0 And daEnum < 18) Or daEnum = typeVehicleVehicleDamageDamagedAreas.Unknown

                                    If hasDamagedAreas Then
                                        Exit For
                                    End If
                                End If
                            Next

                        End If

                        ' Only reached for vehicles with Towed = 1, so a vehicle with no towed
                        ' value is never flagged here, whatever its damage list holds.
                        If Not hasDamagedAreas Then
                            e = "VehicleID " & v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString

                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                result.ErrorText &= ControlChars.CrLf & "* Error (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                                result.CountOfErrors += 1
                            Else
                                result.WarningText &= ControlChars.CrLf & "* Warning (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                                result.CountOfWarnings += 1
                            End If
                        End If


                    End If


                Next
            End If

            If Not c.CommercialVehicle Is Nothing Then
                'examine commercial vehicles
                For Each v In c.CommercialVehicle

                    If Not v Is Nothing AndAlso Not v.VehicleInformation Is Nothing AndAlso v.VehicleInformation.Towed.HasValue AndAlso v.VehicleInformation.Towed = 1 Then

                        'Check Damage Areas

                        Dim hasDamagedAreas As Boolean = False
                        If Not v.VehicleInformation.VehicleDamage Is Nothing AndAlso Not v.VehicleInformation.VehicleDamage.DamagedAreas Is Nothing AndAlso v.VehicleInformation.VehicleDamage.DamagedAreas.Count > 0 Then
                            For Each da As Object In v.VehicleInformation.VehicleDamage.DamagedAreas
                                If Not da Is Nothing And TypeOf da Is typeVehicleVehicleDamageDamagedAreas Then
                                    Dim daEnum As typeVehicleVehicleDamageDamagedAreas = CType(da, typeVehicleVehicleDamageDamagedAreas)
                                    hasDamagedAreas = (daEnum > 0 And daEnum < 18) Or daEnum = typeVehicleVehicleDamageDamagedAreas.Unknown

                                    If hasDamagedAreas Then
                                        Exit For
                                    End If
                                End If
                            Next


                        End If

                        If Not hasDamagedAreas Then
                            e = "VehicleID " & v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString

                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                result.ErrorText &= ControlChars.CrLf & "* Error (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                                result.CountOfErrors += 1
                            Else
                                result.WarningText &= ControlChars.CrLf & "* Warning (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                                result.CountOfWarnings += 1
                            End If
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
    ''' Flags nonmotorists of person type 3, 4, 5, 6 or 8 whose action prior to crash, actions at
    ''' time of crash or location is missing. Types 7 and 99 are not checked here, although rule 030
    ''' accepts them.
    ''' </summary>
    Private Function ApplyValidationRule029(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        'Test if Person Type = (3,4,5,6 or 8) then test if Person Action Prior to Crash AND Person Actions At Time Of Crash AND Person Location At Time of Crash = “no value”. 
        'If TRUE, this is an error.

        Dim isMinisterialMSTRPerson As Boolean = False
        Dim e As String = String.Empty
        Dim result As New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        '@Rule29_FORMTEXT =	'Nonmotorist',
        '@Rule29_SECTIONTEXT =	'Person Information - If Person Type = (3,4,5,6 or 8), then MBLOC, MBAPTC, and MBAP must = "Other" (97), "Unknown" (98) or "Not Applicable" (99)',
        '@Rule29_PARAGRAPHTEXT = NULL,
        '@Rule29_ERRORCODE = 3701,
        '@Rule29_TESTDETAIL = 'MBPTYPE = (3,4,5,6 or 8) and MBAPTC, MBAP, MBLOC = “BLANK”',
        '@Rule29_MMUCCCODE = N'ALL',
        '@Rule29_REQFLAG = 'BAC',
        '@Rule29_RULESUMMARY = 'Null value found for any Nonmotorist action or circumstance data, which must be present for designated Person Types'

        Try
            If Not c.Nonmotorist Is Nothing Then
                For Each nm In c.Nonmotorist

                    If Not nm Is Nothing Then

                        Dim ministerialMstrPerson As Integer = -1
                        ' Without personal information the type stays -1, which matches none of
                        ' the checked types, so that person is not tested by this rule.
                        If Not nm.NonmotoristPersonalInformation Is Nothing Then ministerialMstrPerson = CType(nm.NonmotoristPersonalInformation.PersonType, Integer)
                        isMinisterialMSTRPerson = ministerialMstrPerson = 3 Or ministerialMstrPerson = 4 Or ministerialMstrPerson = 5 Or _
                            ministerialMstrPerson = 6 Or ministerialMstrPerson = 8

                        If isMinisterialMSTRPerson Then

                            Dim nmPersonId As Integer = -1
                            If Not nm.NonmotoristPersonalInformation Is Nothing AndAlso Not nm.NonmotoristPersonalInformation.PersonID Is Nothing Then nmPersonId = CInt(nm.NonmotoristPersonalInformation.PersonID)

                            Dim ministerialNMActionPriorCrash As Integer = -1
                            If Not nm.NonMotoristActionOrCircumstancePriorToCrash Is Nothing AndAlso nm.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance.HasValue Then ministerialNMActionPriorCrash = CType(nm.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance.Value, Integer)

                            'This is plural, it is 0 to 2 instances of this Element, so I will assume checking for any one would suffice
                            'If the db fails here, then Oracle had a different number of elements here than in DB2
                            Dim ministerialNMActionAtTime As Integer = -1
                            ' Max over the nullable list has a value when at least one entry has
                            ' one. An empty list, or entries that are all Nothing, give Nothing
                            ' and leave -1. For example, entries Nothing and 4 give 4, so the
                            ' element counts as present.
                            If Not nm.NonMotoristActionsOrCircumstancesAtTimeofCrash Is Nothing AndAlso nm.NonMotoristActionsOrCircumstancesAtTimeofCrash.Max().HasValue Then ministerialNMActionAtTime = CType(nm.NonMotoristActionsOrCircumstancesAtTimeofCrash.Max().Value, Integer)

                            ' Location counts as missing when it is unset (0), leaving -1.
                            Dim ministerialNMLocationAtTime As Integer = -1
                            If nm.NonMotoristLocationAtTimeOfCrash <> Nothing Then ministerialNMLocationAtTime = CType(nm.NonMotoristLocationAtTimeOfCrash, Integer)

                            'Any nulls error
                            Dim isMinisterialNMMissing As Boolean = False
                            ' Any one of the three values at -1 is enough to flag the person. Here
                            ' -1 is the marker set above for a missing value.
                            isMinisterialNMMissing = ministerialNMActionPriorCrash = -1 Or ministerialNMActionAtTime = -1 Or ministerialNMLocationAtTime = -1

                            If isMinisterialNMMissing Then
                                e = "PersonID " & nmPersonId.ToString
                                'error
                                'Error (3701): In ReportID [x], PersonType = (3,4,5,6 or 8), Error(3701): Required data are missing or incomplete.  PersonType of ( ) requires basic information.
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    result.ErrorText &= ControlChars.CrLf & "* Error (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                                    result.CountOfErrors += 1
                                Else
                                    result.WarningText &= ControlChars.CrLf & "* Warning (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                                    result.CountOfWarnings += 1
                                End If
                            End If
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
    ''' Flags a nonmotorist who has entered data but either no personal information or a person type
    ''' outside 3 to 8 and 99. A record with nothing entered passes whatever its person type.
    ''' </summary>
    Private Function ApplyValidationRule030(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        'Tests if the Nonmotorist data isn’t blank; if TRUE, then checks if Person Type(MBOAP) is a valid value: “Pedestrian” (3)-… 
        'If FALSE, then it is an error.
        'Note: Probably an early rule within the Nonmotorist section to test for now - to catch data entry issue and avoid anomalies as we do our error testing.
        Dim hasNonMotoristData As Boolean = False
        Dim e As String = String.Empty
        Dim result As New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        '@Rule30_FORMTEXT =	'Nonmotorist',
        '@Rule30_SECTIONTEXT =	'Person Information - PERSONTYPE must = "3,4,5,6,7,8,99)"',
        '@Rule30_PARAGRAPHTEXT = NULL,
        '@Rule30_ERRORCODE = 3700,
        '@Rule30_TESTDETAIL = 'PERSONTYPE must = BLANK (entirely blank) or one of the following (3,4,5,6,7,8,99) if any other fields for this person are entered', 
        '@Rule30_MMUCCCODE = N'ALL',
        '@Rule30_REQFLAG = 'BAC',
        '@Rule30_RULESUMMARY = 'Person Type must be Pedestrian (3), Other Non-Motorist (4), Bicyclist (5), Other Cyclist (6), Other Pedestrian (7), Skateboarder (8) or Unknown (99)'

        Try
            If Not c.Nonmotorist Is Nothing Then
                For Each nm In c.Nonmotorist

                    ' Reset for each person, so one person's data cannot make the next person
                    ' count as entered.
                    hasNonMotoristData = False
                    ' A Nothing entry keeps hasNonMotoristData False, so the block below, which
                    ' reads nm.NonmotoristPersonalInformation, is never reached for it.
                    If Not nm Is Nothing Then

                        If Not nm.NonmotoristPersonalInformation Is Nothing Then
                            If Not nm.NonmotoristPersonalInformation.PersonID Is Nothing Then hasNonMotoristData = True
                        End If

                        If Not nm.NonMotoristActionOrCircumstancePriorToCrash Is Nothing Then
                            If nm.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance.HasValue Then hasNonMotoristData = True
                        End If

                        If Not nm.NonMotoristActionsOrCircumstancesAtTimeofCrash Is Nothing Then
                            ' Same Max test as rule 029: any entry with a value marks data as
                            ' entered.
                            If nm.NonMotoristActionsOrCircumstancesAtTimeofCrash.Max().HasValue Then hasNonMotoristData = True
                        End If

                        If Not nm.NonMotoristSafetyEquipment Is Nothing Then
                            If nm.NonMotoristSafetyEquipment.Max().HasValue Then hasNonMotoristData = True
                        End If

                    End If

                    If hasNonMotoristData Then
                        'Check for valid Nonmotorist data
                        'If NonmotoristPersonalInformation is not present, the person type is invalid
                        'because of data entered
                        Dim isInvalidMstrPerson As Boolean = False
                        ' Data exists but personal information is absent, and that is reported as
                        ' an invalid person type.
                        If nm.NonmotoristPersonalInformation Is Nothing Then
                            isInvalidMstrPerson = True
                        Else
                            'PersonType must = BLANK (entirely blank) or one of the following (3,4,5,6,7,8,99) if any other fields for this person are entered

                            Dim ministerialMstrPerson As Integer = CType(nm.NonmotoristPersonalInformation.PersonType, Integer)
                            ' Type 99 is accepted. Any value outside 3 to 8 and 99, such as 0, 1,
                            ' 2 or 9, is rejected.
                            isInvalidMstrPerson = Not ministerialMstrPerson = 3 And Not ministerialMstrPerson = 4 And Not ministerialMstrPerson = 5 And _
                                Not ministerialMstrPerson = 6 And Not ministerialMstrPerson = 7 And Not ministerialMstrPerson = 8 And Not ministerialMstrPerson = 99

                        End If

                        If isInvalidMstrPerson Then
                            ' With no personal information, the message shows "PersonID " with
                            ' nothing after it.
                            e = "PersonID " & If(nm.NonmotoristPersonalInformation Is Nothing, String.Empty, nm.NonmotoristPersonalInformation.PersonID)
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                result.ErrorText &= ControlChars.CrLf & "* Error (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                                result.CountOfErrors += 1
                            Else
                                result.WarningText &= ControlChars.CrLf & "* Warning (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                                result.CountOfWarnings += 1
                            End If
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
    ''' Reports at most one message per crash, naming the first person found with injury status K.
    ''' </summary>
    Private Function ApplyValidationRule031(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        'ValidityTest:	Crash Severity ≠"Property Damage Only" (O), and (1) Nonmot-Injury Status = “Fatal injury” (K)or (2) for Motorists in the MMUCC record (MOPDV, MOTD, MOVSEV only):  Injury Status="Fatal Injury" (K,A,B, C).  If TRUE, error.
        Dim hasNonMotoristData As Boolean = False
        Dim e As String = String.Empty
        Dim isKPresent As Boolean = False
        Dim isKCrashBase As Boolean = False
        Dim result As New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty

        '@Rule31_FORMTEXT =	'Nonmotorist', 'Vehicle/Driver', 'Vehicle/Non-driver',
        '@Rule31_SECTIONTEXT = 'Injury Severity','Other Nonmotorist Property Damage',
        '@Rule31_PARAGRAPHTEXT = NULL,
        '@Rule31_ERRORCODE = 3711, 3505
        '@Rule31_TESTDETAIL = 'NMFI = Fatal Injury (K) and CRSEV <> “Property Damage Only”',
        'MOPV must be a "Yes" (1) if motorist injury severity (MOVSEV) = Fatal (K),
        '@Rule31_MMUCCCODE = N'NMCSVSP', 'MOPDV',
        '@Rule31_REQFLAG = 'BAC',
        '@Rule31_RULESUMMARY = 'Nonmotorist Person Injury Status =Fatal Injury (K) must not be recorded for Property Damage Only crash', 'At least one Motorist has a Fatal Injury (K) and indicates no Property Damage'
        Try
            If Not c.Nonmotorist Is Nothing Then
                For Each nm In c.Nonmotorist

                    If Not nm Is Nothing AndAlso Not nm.NonmotoristPersonalInformation Is Nothing AndAlso nm.NonmotoristPersonalInformation.InjuryStatus.HasValue Then
                        ' Exit For keeps isKPresent True and e on this person. Without it, a later
                        ' person would overwrite both.
                        isKPresent = nm.NonmotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.K
                        If isKPresent Then
                            e = "PersonID " & nm.NonmotoristPersonalInformation.PersonID
                            Exit For
                        End If

                    End If

                Next
            End If

            'Only test motorist if no K found in nm
            If Not isKPresent Then
                ' Motorists are scanned only when no nonmotorist has K, so e names a nonmotorist
                ' whenever one has K.
                Dim mms() As typeMotorist = GetMotorists(c)

                For Each mtr As typeMotorist In mms
                    If Not mtr.MotoristPersonalInformation Is Nothing AndAlso mtr.MotoristPersonalInformation.InjuryStatus.HasValue Then
                        isKPresent = mtr.MotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.K
                        If isKPresent Then
                            e = "PersonID " & mtr.MotoristPersonalInformation.PersonID
                            Exit For
                        End If

                    End If

                Next


            End If

            If isKPresent Then
                If Not c.CaseSummary Is Nothing AndAlso Not c.CaseSummary.CrashSummary Is Nothing Then
                    ' Any nonzero severity value counts. A missing CaseSummary or CrashSummary
                    ' leaves isKCrashBase False, and nothing is reported.
                    isKCrashBase = CType(c.CaseSummary.CrashSummary.CrashSeverity, Integer) <> 0
                End If
            End If

            If isKCrashBase Then
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    result.ErrorText &= ControlChars.CrLf & "* Error (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                    result.CountOfErrors += 1
                Else
                    result.WarningText &= ControlChars.CrLf & "* Warning (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                    result.CountOfWarnings += 1
                End If

            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Crash-level check. Messages carry no person ID, and at most one is added per crash.
    ''' </summary>
    Private Function ApplyValidationRule032(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        'Tests for error Rule 32
        '@Rule32_FORMTEXT =	'Crash Type ', 'Nonmotorist', 'Person Vehicle Run-off Segment',
        '@Rule32_SECTIONTEXT =	'Crash Severity',
        '@Rule32_PARAGRAPHTEXT = NULL,
        '@Rule32_ERRORCODE = 2505, 2732, 3702, 3703, 3704
        '@Rule32_TESTDETAIL = 
        'No Fatal Injury Status (K) found for Person(s) with other than Fatal Injury (K) or
        '(A,B, C) Injury Status = Fatal result
        'Must have Fatal-Injury (K) found for Person(s) and A,B,C
        '@Rule32_MMUCCCODE = N'CSVMAX', 'MOLOC', 'MOPSTF', 'NMPST', 'NMLOC', 'NMCSVSP','RDPOECKCOL','RDPOETO','RDPOELHC','RDPOELHT','RDPOERO','RDPOECKOTH'
        '@Rule32_REQFLAG = 'BAC',
        '@Rule32_RULESUMMARY = 'Fatal Injury Status and Other Crash Severity do not agree', 'Fatal Injury Status not found for Person(s) with other than Fatal Injury Status or Crash severity.  Must have Fatal Injury Status found for Person(s) with (A,B, C) Injury Status'
        '@Rule32_VALIDITYTEST= 
        'ValidityTest:	;
        ' 
        '(1) Crash Severity Blank; or
        '(2) Crash Severity ≠ "Fatal" (K); or
        '(3) No Nonmotorist, Motorist (only MMUCC Motorist record elements: Injury Status), or Person Vehicle Roadside (only MMUCC Person Vehicle Roadside of “Yes” or “Operator” elements) Fatal Injury (K) found;
        ' 
        '(4) At least one Fatal Injury (K) found equals Crash Severity.
        '(5) At least one Serious Injury (A) or Incapacitating Injury (B) or Minor Injury (C) found result equal Crash severity. 
        '  4 or 5 could be combined
        Dim isCKPresent As Boolean = False
        Dim isOneKFound As Boolean = False
        Dim isOneABCFound As Boolean = False
        Dim hasError As Boolean = False
        Dim result As New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty


        Try
            'Validate against Non Motorist Data (MMUCC NM Actions or Circumastances elements are the base here)

            If Not c.Nonmotorist Is Nothing Then
                For Each nm In c.Nonmotorist


                    ' The If Not guards on the next lines make each flag sticky. Once any person
                    ' sets it, a later person with another status cannot clear it. Both flags can
                    ' be True at once.
                    If Not nm Is Nothing AndAlso Not nm.NonmotoristPersonalInformation Is Nothing AndAlso nm.NonmotoristPersonalInformation.InjuryStatus.HasValue Then

                        'There may be more than one person
                        'See if there is at least one Fatal case
                        If Not isOneKFound Then isOneKFound = nm.NonmotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.K
                        If Not isOneABCFound Then isOneABCFound = (nm.NonmotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.A Or _
                                 nm.NonmotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.B Or _
                                 nm.NonmotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.C)

                    End If

                Next
            End If

            ' Motorists are scanned after nonmotorists into the same flags, so a K or A/B/C status
            ' from either group counts.
            Dim ms() As typeMotorist = GetMotorists(c)

            For Each motorist As typeMotorist In ms
                If Not motorist Is Nothing AndAlso Not motorist.MotoristPersonalInformation Is Nothing AndAlso motorist.MotoristPersonalInformation.InjuryStatus.HasValue Then
                    If Not isOneKFound Then isOneKFound = motorist.MotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.K
                    If Not isOneABCFound Then isOneABCFound = (motorist.MotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.A Or _
                         motorist.MotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.B Or _
                         motorist.MotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.C)
                End If

            Next


            ' Without a CaseSummary and CrashSummary, hasError stays False and nothing is
            ' reported.
            If Not c.CaseSummary Is Nothing AndAlso Not c.CaseSummary.CrashSummary Is Nothing Then
                ' Branch order matters here. The two agreeing cases are tested before the
                ' catch-all, so a crash with a K person, a B person and severity K passes on the
                ' first branch. For example, one motorist with B and severity A passes. The same
                ' motorist with severity K fails, because no K was found and severity is not A.
                ' When no person has K, A, B or C, hasError stays False whatever the severity.
                If (isOneKFound = True And c.CaseSummary.CrashSummary.CrashSeverity = typeCaseSummaryCrashSummaryCrashSeverity.K) Then
                    hasError = False
                ElseIf (isOneABCFound = True And c.CaseSummary.CrashSummary.CrashSeverity = typeCaseSummaryCrashSummaryCrashSeverity.A) Then
                    hasError = False
                ElseIf (isOneKFound = True Or isOneABCFound = True) Then
                    hasError = True
                End If
            End If

            If hasError Then
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    result.ErrorText &= ControlChars.CrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    result.CountOfErrors += 1
                Else
                    result.WarningText &= ControlChars.CrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    result.CountOfWarnings += 1
                End If
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Runs only when a crash severity is present and is not O. It then requires at least one
    ''' person with K, A, B or C. For example, severity K with every person's injury status missing
    ''' or outside K, A, B and C adds one message.
    ''' </summary>
    Private Function ApplyValidationRule033(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        'Tests for error Rule 33
        '@Rule33_FORMTEXT =	'Crash Type', 'Nonmotorist', 'Person Vehicle Run-off Segment',
        '@Rule33_SECTIONTEXT    = 'Crash Severity',
        '@Rule33_ERRORCODE = 2506, 2733, 3702, 3703, 3704

        '@Rule33_TESTDETAIL =	'No Fatal, Serious, Incapacitating or Minor(K,A,B,C) Injury Status found for Person(s) with other than Property Damage Only',

        'Must have Fatal (K) Injury Status found for Person (s)

        'with (A, B, C) Injury Status

        'ValidityTest:	
        '(1)	Crash Severity Blank; or		
        '(2)	Crash Severity ≠ 0; or		
        '(3)	No Nonmotorist, Motorist (only MMUCC Motorist record elements: Injury Status), or Person Vehicle Roadside (only MMUCC Person Vehicle Roadside of “Yes” or “Operator” elements) Serious Injury (K,A,B, C) found;
        '  4 or 5 could be combined
        Dim isCKPresent As Boolean = False
        Dim isOneKFound As Boolean = False
        Dim isOneABCFound As Boolean = False
        Dim hasError As Boolean = False
        Dim result As New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty


        Try
            'Validate against Non Motorist Data (MMUCC NM Actions or Circumastances elements are the base here)

            If Not c.CaseSummary Is Nothing AndAlso Not c.CaseSummary.CrashSummary Is Nothing AndAlso _
                Not c.CaseSummary.CrashSummary.CrashSeverity = typeCaseSummaryCrashSummaryCrashSeverity.O Then

                If Not c.Nonmotorist Is Nothing Then
                    For Each nm In c.Nonmotorist


                        If Not nm Is Nothing AndAlso Not nm.NonmotoristPersonalInformation Is Nothing AndAlso nm.NonmotoristPersonalInformation.InjuryStatus.HasValue Then

                            'There may be more than one person
                            'See if there is at least one Fatal case
                            If Not isOneKFound Then isOneKFound = nm.NonmotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.K
                            If Not isOneABCFound Then isOneABCFound = (nm.NonmotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.A Or _
                                     nm.NonmotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.B Or _
                                     nm.NonmotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.C)


                        End If

                    Next
                End If

                Dim ms() As typeMotorist = GetMotorists(c)

                For Each motorist As typeMotorist In ms
                    If Not motorist Is Nothing AndAlso Not motorist.MotoristPersonalInformation Is Nothing AndAlso motorist.MotoristPersonalInformation.InjuryStatus.HasValue Then
                        If Not isOneKFound Then isOneKFound = motorist.MotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.K
                        If Not isOneABCFound Then isOneABCFound = (motorist.MotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.A Or _
                             motorist.MotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.B Or _
                             motorist.MotoristPersonalInformation.InjuryStatus.Value = typePersonInjuryStatus.C)
                    End If

                Next

                ' Error only when neither flag was set by any nonmotorist or motorist. A person
                ' without an injury status value sets neither flag.
                hasError = Not isOneKFound And Not isOneABCFound

                If hasError Then
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        result.ErrorText &= ControlChars.CrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        result.CountOfErrors += 1
                    Else
                        result.WarningText &= ControlChars.CrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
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
    ''' Flags each driver in seating position 11 whose restraint system value is 5, 6, 7 or 8,
    ''' adding one message per driver.
    ''' </summary>
    Private Function ApplyValidationRule034(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        'Tests for error Rule 34
        '@Rule34_FORMTEXT =	'Motorist', 'Nonmotorist',
        '@Rule34_SECTIONTEXT    = 'Restraint Systems/Air Bags','Equipment',
        '@Rule34_ERRORCODE = 3501, 3604, 3701, 3722

        '@Rule34_TESTDETAIL =	'Check seating position only 11; restraint system only 5,6,7,8'
        'If MVEQ (equipment) = Airbag/Inflatable Restraint (10), then it must not have restraint system (RESVALUE) = "Other" (5), "Unknown" (6), "Not Applicable" (7) or "Null (No Value) if ever put in.

        'MOBTYPE = Driver and MOLOC = MOPOS with Other Restraints
        '@Rule34_MMUCCCODE = N'MOBTYPE', 'MOLOC', 'MOPOS', 'MOPRS'
        '@Rule34_REQFLAG = 'BAC',
        '@Rule34_RULESUMMARY = 'Incorrect Restraint System flagged', 
        'Incorrect Restraint System for Airbag/Inflatible Restraint flagged'
        '@Rule34_VALIDITYTEST= 
        'ValidityTest:
        '(1)	Motorist Type = Driver; and
        '(2)	Motorist Seating Position = 11; and
        '(3) Motorist Restraint System is 5, 6, 7 or 8
        '@ERROR_CODES	:  3722, 3501, 3604

        Dim isMinisterialMOPOS As Boolean = False
        Dim e As String = String.Empty
        Dim isMinisterialMOBTYPE As Boolean = False
        Dim isMinisterialMOLOC As Boolean = False
        Dim isMinMOPRSWithAirBag As Boolean = False
        Dim ministerialMOPRS As Integer = -1
        Dim result As New EditRuleValidationResults()
        result.ErrorText = String.Empty
        result.WarningText = String.Empty


        Try
            'Validate against Motorist Data (MMUCC Motorist elements are the base here)

            Dim ms() As typeMotorist = GetMotorists(c)

            For Each motorist As typeMotorist In ms
                ' Only drivers with a seating position Item are considered. Other person types,
                ' and drivers without an Item, are never flagged.
                If Not motorist.MotoristPersonalInformation Is Nothing AndAlso motorist.MotoristPersonalInformation.PersonType = typePersonPersonType.Driver AndAlso Not motorist.SeatingPosition.Item Is Nothing Then

                    ' Compares the lower-cased text of Item, so the match depends on Item's
                    ' ToString giving "item11" in any letter case.
                    isMinisterialMOPOS = motorist.SeatingPosition.Item.ToString().ToLower() = "item11"

                    ' Reset for every driver. Otherwise a previous driver's match would flag this
                    ' driver even when it has no restraint value.
                    isMinMOPRSWithAirBag = False
                    ' The restraint value is read only when the seat matches and a value exists. A
                    ' driver with no restraint value is not flagged.
                    If isMinisterialMOPOS AndAlso Not motorist.RestraintSystems Is Nothing AndAlso motorist.RestraintSystems.RestraintSystem.HasValue Then
                        ministerialMOPRS = CType(motorist.RestraintSystems.RestraintSystem.Value, Integer)
                        isMinMOPRSWithAirBag = ministerialMOPRS = 5 Or ministerialMOPRS = 6 Or ministerialMOPRS = 7 Or ministerialMOPRS = 8
                    End If

                    If isMinMOPRSWithAirBag Then
                        e = "PersonID " & motorist.MotoristPersonalInformation.PersonID
                        If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                            result.ErrorText &= ControlChars.CrLf & "* Error (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                            result.CountOfErrors += 1
                        Else
                            result.WarningText &= ControlChars.CrLf & "* Warning (Rule " & r.SourceRuleID & " | " & e & "): " & r.RuleSummary
                            result.CountOfWarnings += 1
                        End If

                    End If

                End If


            Next

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return result

    End Function


#End Region


#End Region


End Class
