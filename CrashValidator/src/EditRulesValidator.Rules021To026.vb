' Six edit rules check vehicle-level codes on a crash record, and all of them report findings the
' same way. Each rule method builds a fresh EditRuleValidationResults and walks the crash's
' MotorVehicle list, then its CommercialVehicle list, with the same logic; rule 026 also walks
' Bicycle. For each finding it appends one line to ErrorText when the rule is an Acceptance rule,
' or to WarningText otherwise, and raises the matching count. Rule 021 links vehicles to motorists
' by unit number, rules 022 to 025 check how traffic control device type and device status pair
' up, and rule 026 looks at vehicle actions across the whole crash. Each method keeps its working
' values in locals and passes any exception raised during evaluation to ThrowValidatorException.
Partial Public Class EditRulesValidator

#Region "Edit Rules - Vehicles"

    ''' <summary>
    ''' Flags each motorist tied to a vehicle whose VehicleBodyType is 17 or 18 when that motorist's
    ''' seating position is outside the set 11, 12, 13, 21, 22, 23, 50 to 55 and 99. One entry is
    ''' added per offending motorist, so a vehicle with three such occupants produces three lines
    ''' and raises the count by three. Vehicles with no VehicleInformation or no body type are
    ''' skipped.
    ''' </summary>
    Private Function ApplyValidationRule021(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        ' valKey and condResult are reused across iterations, but valKey is reassigned just before
        ' each message is built, so a value from an earlier vehicle never reaches the text.
        Dim validationPerformed As Boolean = False, valKey As String = String.Empty, condResult As Boolean = False
        Dim validationResult As New EditRuleValidationResults
        ' Both texts start as empty strings and only grow by appends; every entry is prefixed with
        ' vbCrLf, so a text holding one finding begins with a line break.
        validationResult.ErrorText = String.Empty
        validationResult.WarningText = String.Empty
        Try
            ' The motorist list is fetched once per call and scanned again for every qualifying
            ' vehicle, in both the motor and commercial loops.
            Dim motorists() As typeMotorist = GetMotorists(c)
            If Not c.MotorVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.MotorVehicle
                    ' The null and HasValue tests sit inside the Not(...) so that AndAlso stops
                    ' before the body type is compared. The body type is read from mv itself,
                    ' while VehicleInformation is needed only for the unit number.
                    If Not (mv Is Nothing OrElse mv.VehicleInformation Is Nothing OrElse Not mv.VehicleBodyType.HasValue) AndAlso (mv.VehicleBodyType = 17 OrElse mv.VehicleBodyType = 18) Then
                        Dim muNumber As Integer = -1
                        ' muNumber stays -1 when the vehicle has no unit number, and the motorist
                        ' match below compares against that value as it stands.
                        If Not (mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber Is Nothing) Then muNumber = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        For Each mor As typeMotorist In motorists
                            ' A motorist is linked to this vehicle only when
                            ' MotorVehicleUnitNumberOfPerson equals muNumber; motorists without a
                            ' seating position item are never checked by this rule.
                            If Not mor Is Nothing AndAlso Not mor.SeatingPosition Is Nothing AndAlso Not mor.SeatingPosition.Item Is Nothing AndAlso mor.MotorVehicleUnitNumberOfPerson = muNumber Then
                                Dim mSeat As Integer = -1
                                ' The TryParse result is ignored. On a non-numeric item TryParse
                                ' leaves mSeat at 0, which is not in the allowed set, so such an
                                ' item is flagged just like an unlisted number.
                                Integer.TryParse(mor.SeatingPosition.Item, mSeat)
                                ' Tests each allowed seat code with non-short-circuit Or. Seat 31
                                ' matches none of them, so condResult is True and the motorist is
                                ' reported; seat 52 matches, so nothing is added.
                                condResult = Not (mSeat = 11 Or mSeat = 12 Or mSeat = 13 Or mSeat = 21 Or mSeat = 22 Or mSeat = 23 Or mSeat = 50 Or mSeat = 51 Or mSeat = 52 Or mSeat = 53 Or mSeat = 54 Or mSeat = 55 Or mSeat = 99)
                                If condResult Then
                                    ' The key names the vehicle, not the motorist, so several
                                    ' findings for one vehicle share the same VehicleID text.
                                    valKey = "VehicleID " & muNumber.ToString()
                                    ' Acceptance rules count as errors; every other RuleType falls
                                    ' through to the warning branch.
                                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                        ' Each entry is a line break followed by "* Error (Rule
                                        ' <SourceRuleID> | <valKey>): <RuleSummary>"; warnings
                                        ' below use the same shape with "Warning".
                                        validationResult.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                        validationResult.CountOfErrors += 1
                                    Else
                                        validationResult.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                        validationResult.CountOfWarnings += 1
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
            ' Commercial vehicles get the same body-type, motorist and seating check as the motor
            ' vehicle loop, against the same motorist list, and their entries are appended after
            ' the motor vehicle entries.
            If Not c.CommercialVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.CommercialVehicle
                    If Not (mv Is Nothing OrElse mv.VehicleInformation Is Nothing OrElse Not mv.VehicleBodyType.HasValue) AndAlso (mv.VehicleBodyType = 17 OrElse mv.VehicleBodyType = 18) Then
                        Dim muNumber As Integer = -1
                        If Not (mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber Is Nothing) Then muNumber = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        For Each mor As typeMotorist In motorists
                            If Not mor Is Nothing AndAlso Not mor.SeatingPosition Is Nothing AndAlso Not mor.SeatingPosition.Item Is Nothing AndAlso mor.MotorVehicleUnitNumberOfPerson = muNumber Then
                                Dim mSeat As Integer = -1
                                Integer.TryParse(mor.SeatingPosition.Item, mSeat)
                                condResult = Not (mSeat = 11 Or mSeat = 12 Or mSeat = 13 Or mSeat = 21 Or mSeat = 22 Or mSeat = 23 Or mSeat = 50 Or mSeat = 51 Or mSeat = 52 Or mSeat = 53 Or mSeat = 54 Or mSeat = 55 Or mSeat = 99)
                                If condResult Then
                                    valKey = "VehicleID " & muNumber.ToString()
                                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                        validationResult.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                        validationResult.CountOfErrors += 1
                                    Else
                                        validationResult.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                        validationResult.CountOfWarnings += 1
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any exception raised while evaluating the rule is passed to ThrowValidatorException
            ' instead of being recorded as a rule finding.
            ThrowValidatorException(ex)
        End Try
        ' The result holds everything appended for both vehicle lists; when nothing was flagged,
        ' both texts are still empty strings.
        Return validationResult
    End Function

    ''' <summary>
    ''' Reports a vehicle whose traffic control device type is one of 3 to 9 but whose device status
    ''' is missing or 88. Type 5 with status 88 is flagged, type 5 with status 2 is not, and types 1
    ''' and 2 are never examined by this rule.
    ''' </summary>
    Private Function ApplyValidationRule022(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim validationPerformed As Boolean = False, valKey As String = String.Empty, condResult As Boolean = False
        Dim validationResult As New EditRuleValidationResults
        validationResult.ErrorText = String.Empty
        validationResult.WarningText = String.Empty
        Try
            If Not c.MotorVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.MotorVehicle
                    Dim dType As Integer = -1
                    ' dType stays -1 whenever any link in the chain is missing, and -1 matches no
                    ' listed type. The dereferences inside the If below therefore run only once
                    ' VehicleInformation and TrafficControlDevice are known to exist.
                    If Not (mv Is Nothing OrElse mv.VehicleInformation Is Nothing OrElse mv.VehicleInformation.TrafficControlDevice Is Nothing OrElse Not mv.VehicleInformation.TrafficControlDevice.DeviceType.HasValue) Then dType = mv.VehicleInformation.TrafficControlDevice.DeviceType
                    If dType = 3 Or dType = 4 Or dType = 5 Or dType = 6 Or dType = 7 Or dType = 8 Or dType = 9 Then
                        ' A missing status counts as a finding, just like the explicit code 88.
                        If Not mv.VehicleInformation.TrafficControlDevice.DeviceStatus.HasValue Then
                            condResult = True
                        Else
                            condResult = (mv.VehicleInformation.TrafficControlDevice.DeviceStatus = 88)
                        End If
                        If condResult Then
                            ' The vehicle is identified by its unit number, giving one entry per
                            ' flagged vehicle.
                            valKey = "VehicleID " & mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString()
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                validationResult.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                validationResult.CountOfErrors += 1
                            Else
                                validationResult.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                validationResult.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If
            ' Applies the same type-and-status test to commercial vehicles; their findings follow
            ' those of the motor vehicles in the text.
            If Not c.CommercialVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.CommercialVehicle
                    Dim dType As Integer = -1
                    If Not (mv Is Nothing OrElse mv.VehicleInformation Is Nothing OrElse mv.VehicleInformation.TrafficControlDevice Is Nothing OrElse Not mv.VehicleInformation.TrafficControlDevice.DeviceType.HasValue) Then dType = mv.VehicleInformation.TrafficControlDevice.DeviceType
                    If dType = 3 Or dType = 4 Or dType = 5 Or dType = 6 Or dType = 7 Or dType = 8 Or dType = 9 Then
                        If Not mv.VehicleInformation.TrafficControlDevice.DeviceStatus.HasValue Then
                            condResult = True
                        Else
                            condResult = (mv.VehicleInformation.TrafficControlDevice.DeviceStatus = 88)
                        End If
                        If condResult Then
                            valKey = "VehicleID " & mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString()
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                validationResult.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                validationResult.CountOfErrors += 1
                            Else
                                validationResult.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                validationResult.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return validationResult
    End Function

    ''' <summary>
    ''' Reports a vehicle whose device status is 1, 2, 3 or 99 while its device type is 1. It works
    ''' from the status side, unlike rule 022: status 2 with type 1 is flagged, while status 2 with
    ''' type 4 or with no type is not.
    ''' </summary>
    Private Function ApplyValidationRule023(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim validationPerformed As Boolean = False, valKey As String = String.Empty, condResult As Boolean = False
        Dim validationResult As New EditRuleValidationResults
        validationResult.ErrorText = String.Empty
        validationResult.WarningText = String.Empty
        Try
            If Not c.MotorVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.MotorVehicle
                    Dim dStatus As Integer = -1
                    ' dStatus keeps -1 when the vehicle, its information, its device or the status
                    ' is missing, and -1 is outside the tested codes, so such vehicles are
                    ' skipped.
                    If Not (mv Is Nothing OrElse mv.VehicleInformation Is Nothing OrElse mv.VehicleInformation.TrafficControlDevice Is Nothing OrElse Not mv.VehicleInformation.TrafficControlDevice.DeviceStatus.HasValue) Then dStatus = mv.VehicleInformation.TrafficControlDevice.DeviceStatus
                    ' Any of these codes can only be present once the device exists, so the device
                    ' reads below have a non-null TrafficControlDevice to work with.
                    If dStatus = 1 Or dStatus = 2 Or dStatus = 3 Or dStatus = 99 Then
                        condResult = False
                        ' condResult is reset to False first, so a missing device type leaves the
                        ' vehicle unflagged instead of carrying over the previous vehicle's
                        ' outcome.
                        If Not mv.VehicleInformation.TrafficControlDevice Is Nothing AndAlso mv.VehicleInformation.TrafficControlDevice.DeviceType.HasValue Then condResult = (mv.VehicleInformation.TrafficControlDevice.DeviceType = 1)
                        If condResult Then
                            valKey = "VehicleID " & mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString()
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                validationResult.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                validationResult.CountOfErrors += 1
                            Else
                                validationResult.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                validationResult.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If
            ' Applies the same status-then-type check to commercial vehicles, appending after the
            ' motor vehicle findings.
            If Not c.CommercialVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.CommercialVehicle
                    Dim dStatus As Integer = -1
                    If Not (mv Is Nothing OrElse mv.VehicleInformation Is Nothing OrElse mv.VehicleInformation.TrafficControlDevice Is Nothing OrElse Not mv.VehicleInformation.TrafficControlDevice.DeviceStatus.HasValue) Then dStatus = mv.VehicleInformation.TrafficControlDevice.DeviceStatus
                    If dStatus = 1 Or dStatus = 2 Or dStatus = 3 Or dStatus = 99 Then
                        condResult = False
                        If Not mv.VehicleInformation.TrafficControlDevice Is Nothing AndAlso mv.VehicleInformation.TrafficControlDevice.DeviceType.HasValue Then condResult = (mv.VehicleInformation.TrafficControlDevice.DeviceType = 1)
                        If condResult Then
                            valKey = "VehicleID " & mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString()
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                validationResult.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                validationResult.CountOfErrors += 1
                            Else
                                validationResult.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                validationResult.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return validationResult
    End Function

    ''' <summary>
    ''' Reports a vehicle whose device type is 1 when its device status is present and differs from
    ''' 88. Together with rule 025 this ties type 1 to status 88: type 1 with status 3 is flagged
    ''' here, but type 1 with no status is not flagged by this rule.
    ''' </summary>
    Private Function ApplyValidationRule024(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim validationPerformed As Boolean = False, valKey As String = String.Empty, condResult As Boolean = False
        Dim validationResult As New EditRuleValidationResults
        validationResult.ErrorText = String.Empty
        validationResult.WarningText = String.Empty
        Try
            If Not c.MotorVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.MotorVehicle
                    Dim dType As Integer = -1
                    ' dType stays -1 unless the full chain down to DeviceType exists, so only
                    ' vehicles with an actual type 1 reach the status check.
                    If Not (mv Is Nothing OrElse mv.VehicleInformation Is Nothing OrElse mv.VehicleInformation.TrafficControlDevice Is Nothing OrElse Not mv.VehicleInformation.TrafficControlDevice.DeviceType.HasValue) Then dType = mv.VehicleInformation.TrafficControlDevice.DeviceType
                    If dType = 1 Then
                        ' A missing status skips the vehicle. condResult is assigned only inside
                        ' this block and read only here, so the outcome for a previous vehicle
                        ' never leaks into a report.
                        If Not (mv.VehicleInformation.TrafficControlDevice Is Nothing OrElse Not mv.VehicleInformation.TrafficControlDevice.DeviceStatus.HasValue) Then
                            condResult = (mv.VehicleInformation.TrafficControlDevice.DeviceStatus <> 88)
                            If condResult Then
                                valKey = "VehicleID " & mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString()
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    validationResult.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                    validationResult.CountOfErrors += 1
                                Else
                                    validationResult.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                    validationResult.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' Applies the same type-1 status check to commercial vehicles.
            If Not c.CommercialVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.CommercialVehicle
                    Dim dType As Integer = -1
                    If Not (mv Is Nothing OrElse mv.VehicleInformation Is Nothing OrElse mv.VehicleInformation.TrafficControlDevice Is Nothing OrElse Not mv.VehicleInformation.TrafficControlDevice.DeviceType.HasValue) Then dType = mv.VehicleInformation.TrafficControlDevice.DeviceType
                    If dType = 1 Then
                        If Not (mv.VehicleInformation.TrafficControlDevice Is Nothing OrElse Not mv.VehicleInformation.TrafficControlDevice.DeviceStatus.HasValue) Then
                            condResult = (mv.VehicleInformation.TrafficControlDevice.DeviceStatus <> 88)
                            If condResult Then
                                valKey = "VehicleID " & mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString()
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    validationResult.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                    validationResult.CountOfErrors += 1
                                Else
                                    validationResult.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                    validationResult.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return validationResult
    End Function

    ''' <summary>
    ''' Reports a vehicle whose device status is 88 but whose device type is missing or anything
    ''' other than 1. Status 88 with type 4 is flagged, status 88 with no type is flagged, and
    ''' status 88 with type 1 passes; vehicles with no status are skipped entirely.
    ''' </summary>
    Private Function ApplyValidationRule025(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim validationPerformed As Boolean = False, valKey As String = String.Empty, condResult As Boolean = False
        Dim validationResult As New EditRuleValidationResults
        validationResult.ErrorText = String.Empty
        validationResult.WarningText = String.Empty
        Try
            If Not c.MotorVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.MotorVehicle
                    Dim dStatus As Integer = -1
                    ' The status is read only after the whole chain is confirmed, so the type
                    ' lookup below can use TrafficControlDevice directly.
                    If Not (mv Is Nothing OrElse mv.VehicleInformation Is Nothing OrElse mv.VehicleInformation.TrafficControlDevice Is Nothing OrElse Not mv.VehicleInformation.TrafficControlDevice.DeviceStatus.HasValue) Then
                        dStatus = mv.VehicleInformation.TrafficControlDevice.DeviceStatus
                        If dStatus = 88 Then
                            ' The If operator yields True when the type is absent, so a bare
                            ' status 88 is reported; otherwise it compares the type against 1.
                            condResult = If(mv.VehicleInformation.TrafficControlDevice.DeviceType.HasValue, (mv.VehicleInformation.TrafficControlDevice.DeviceType <> 1), True)
                            If condResult Then
                                valKey = "VehicleID " & mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString()
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    validationResult.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                    validationResult.CountOfErrors += 1
                                Else
                                    validationResult.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                    validationResult.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' Applies the same status-88 pairing check to commercial vehicles.
            If Not c.CommercialVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.CommercialVehicle
                    Dim dStatus As Integer = -1
                    If Not (mv Is Nothing OrElse mv.VehicleInformation Is Nothing OrElse mv.VehicleInformation.TrafficControlDevice Is Nothing OrElse Not mv.VehicleInformation.TrafficControlDevice.DeviceStatus.HasValue) Then
                        dStatus = mv.VehicleInformation.TrafficControlDevice.DeviceStatus
                        If dStatus = 88 Then
                            condResult = If(mv.VehicleInformation.TrafficControlDevice.DeviceType.HasValue, (mv.VehicleInformation.TrafficControlDevice.DeviceType <> 1), True)
                            If condResult Then
                                valKey = "VehicleID " & mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber.ToString()
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    validationResult.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                    validationResult.CountOfErrors += 1
                                Else
                                    validationResult.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                                    validationResult.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return validationResult
    End Function

    ''' <summary>
    ''' Flags the crash once, not per vehicle, when no vehicle across the motor vehicle, commercial
    ''' vehicle and bicycle lists has a VehicleAction other than 12 or 13. The scan stops at the
    ''' first vehicle outside that pair, and the condResult guards then skip every later list.
    ''' </summary>
    Private Function ApplyValidationRule026(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        ' No vehicle identifier is ever placed in valKey here, because the finding belongs to the
        ' crash as a whole.
        Dim valKey As String = String.Empty, condResult As Boolean = False
        Dim validationResult As New EditRuleValidationResults
        validationResult.ErrorText = String.Empty
        validationResult.WarningText = String.Empty
        Try
            'MOTOR VEHICLE
            If Not condResult Then
                If Not c.MotorVehicle Is Nothing Then
                    For Each mv As typeMotorVehicle In c.MotorVehicle
                        Dim action As Integer = -1
                        ' A null vehicle, missing information or missing action leaves action at
                        ' -1. That value counts as outside 12 and 13, so it ends the search
                        ' without a report.
                        If Not (mv Is Nothing OrElse mv.VehicleInformation Is Nothing OrElse Not mv.VehicleInformation.VehicleAction.HasValue) Then action = mv.VehicleInformation.VehicleAction
                        ' With actions 12, 13 and 12, condResult stays False through the loop; a
                        ' fourth vehicle with action 7 sets it True, and Exit For stops the scan.
                        condResult = Not (action = 12 Or action = 13)
                        If condResult Then Exit For
                    Next
                End If
            End If
            'COMMERCIAL VEHICLE
            If Not condResult Then
                ' Reached only if every motor vehicle had action 12 or 13, or the motor vehicle
                ' list was absent or empty.
                If Not c.CommercialVehicle Is Nothing Then
                    For Each mv As typeMotorVehicle In c.CommercialVehicle
                        Dim action As Integer = -1
                        If Not (mv Is Nothing OrElse mv.VehicleInformation Is Nothing OrElse Not mv.VehicleInformation.VehicleAction.HasValue) Then action = mv.VehicleInformation.VehicleAction
                        condResult = Not (action = 12 Or action = 13)
                        If condResult Then Exit For
                    Next
                End If
            End If
            'BICYCLE
            If Not condResult Then
                ' Bicycles are consulted last and only when neither motor list has produced a
                ' vehicle outside actions 12 and 13.
                If Not c.Bicycle Is Nothing Then
                    For Each bv As typeVehicle In c.Bicycle
                        Dim action As Integer = -1
                        ' Bicycles carry VehicleAction directly on the vehicle rather than under
                        ' VehicleInformation, with the same -1 default for a missing value.
                        If Not (bv Is Nothing OrElse Not bv.VehicleAction.HasValue) Then action = bv.VehicleAction
                        condResult = Not (action = 12 Or action = 13)
                        If condResult Then Exit For
                    Next
                End If
            End If
            ' condResult is still False only when every scanned vehicle had action 12 or 13. If
            ' all three lists are absent or empty, nothing sets it True either, so the crash is
            ' reported in that case too.
            If Not condResult Then
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    ' At most one entry and one count increment come out of this rule per crash,
                    ' whichever branch is taken.
                    validationResult.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                    validationResult.CountOfErrors += 1
                Else
                    validationResult.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & valKey & "): " & r.RuleSummary
                    validationResult.CountOfWarnings += 1
                End If
            End If
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        ' Returns either the single crash-level finding or a result whose texts are still empty
        ' strings.
        Return validationResult
    End Function

#End Region

End Class
