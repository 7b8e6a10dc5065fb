' Applies edit rules 016 through 020 to one crash record. Each rule is a private function that
' takes the crash and the ValidationRule being applied and returns an EditRuleValidationResults.
' Each rule scans c.MotorVehicle and then c.CommercialVehicle with the same logic, filtering
' vehicles by body type codes. Rules 017 to 020 pair each qualifying vehicle with the people from
' GetMotorists(c) whose MotorVehicleUnitNumberOfPerson equals the vehicle's unit number. When a
' rule fires, the rule type decides the outcome: Acceptance rules append an error line and bump
' CountOfErrors, and any other type appends a warning line and bumps CountOfWarnings. Rules 016
' and 017 report at most once, while rules 018 to 020 append one line per offending person, and
' any exception is handed to ThrowValidatorException.
Partial Public Class EditRulesValidator

#Region "Check conditions and where tested"
    ''' <summary>
    ''' Fires once when at least one vehicle, motor or commercial, has VehicleBodyType 7 while the
    ''' crash summary's SchoolBusRelated code is not 2. For example, a body type 7 vehicle with
    ''' SchoolBusRelated 1 adds one error or warning, and the same vehicle with SchoolBusRelated 2
    ''' adds nothing. Both parameters are only read here, even though they are passed ByRef.
    ''' </summary>
    Private Function ApplyValidationRule016(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        ' Set to True as soon as any vehicle with body type 7 is found; it also gates the
        ' commercial scan, so that list is skipped after a match.
        Dim blnHasTrafficWayFlowType As Boolean = False
        ' Holds the result of the SchoolBusRelated test, which is only evaluated once a body type
        ' 7 vehicle exists.
        Dim blnHasSchoolBus As Boolean = False
        ' Only the two texts are initialised here, so every entry appended below starts with a
        ' line break and the texts stay empty when nothing fires.
        Dim objReturnValues As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}

        Try
            ' The flag is still False on entry, so the motor vehicle scan always runs.
            If blnHasTrafficWayFlowType = False Then
                If Not c.MotorVehicle Is Nothing Then
                    For Each mv As typeMotorVehicle In c.MotorVehicle
                        ' AndAlso makes the Nothing test guard the HasValue call, so empty list
                        ' slots and vehicles with no body type are skipped rather than raising an
                        ' exception.
                        If Not mv Is Nothing AndAlso mv.VehicleBodyType.HasValue Then
                            If mv.VehicleBodyType = 7 Then
                                blnHasTrafficWayFlowType = True
                                ' One match is enough; later vehicles cannot change the outcome,
                                ' so the loop stops here.
                                Exit For
                            Else
                                Continue For
                            End If
                        Else
                            Continue For
                        End If
                    Next
                End If
            End If
            ' Commercial vehicles are only examined when no motor vehicle matched, which gives the
            ' same result as scanning both lists as one.
            If blnHasTrafficWayFlowType = False Then
                If Not c.CommercialVehicle Is Nothing Then
                    For Each mv As typeMotorVehicle In c.CommercialVehicle
                        ' Same skip rules as the motor vehicle scan: Nothing entries and missing
                        ' body types are passed over.
                        If Not mv Is Nothing AndAlso mv.VehicleBodyType.HasValue Then
                            If mv.VehicleBodyType = 7 Then
                                blnHasTrafficWayFlowType = True
                                Exit For
                            Else
                                Continue For
                            End If
                        Else
                            Continue For
                        End If
                    Next
                End If
            End If
            If blnHasTrafficWayFlowType Then
                ' CaseSummary and CrashSummary are dereferenced without a Nothing check; if either
                ' is missing, the exception is caught below and handed to ThrowValidatorException.
                blnHasSchoolBus = (c.CaseSummary.CrashSummary.SchoolBusRelated = 2)
                If blnHasSchoolBus = False Then
                    'Fired rule
                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                        ' Acceptance rules become errors; each entry is a line break, an asterisk
                        ' marker, the source rule id in parentheses, a colon and the rule summary.
                        objReturnValues.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        objReturnValues.CountOfErrors += 1
                    Else
                        ' Any rule type other than Acceptance is reported as a warning in the same
                        ' format.
                        objReturnValues.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                        objReturnValues.CountOfWarnings += 1
                    End If

                End If
            End If
        Catch ex As Exception
            'Throw new validator exception
            ThrowValidatorException(ex)
        End Try

        ' Returned whether or not the rule fired, so callers read the counts or texts to see the
        ' outcome.
        Return objReturnValues
    End Function
    ''' <summary>
    ''' Fires at most once: it looks for the first person with RestraintSystem code 88 who rides in
    ''' a motor or commercial vehicle of body type 1 to 10, 17 or 18, and puts that person's ID into
    ''' the single message.
    ''' </summary>
    Private Function ApplyValidationRule017(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        ' Filled once from GetMotorists(c) and reused for every vehicle; people are matched to a
        ' vehicle by unit number, not read from the vehicle itself.
        Dim objMotorists() As typeMotorist
        Dim strFiredRuleInfo As String = String.Empty
        ' Shared by both vehicle scans and both loop levels; once True, every loop exits and the
        ' commercial scan is skipped.
        Dim blnFired As Boolean = False
        Dim objReturnValues As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}

        Try
            'Get all motorists from the collision event in scope with all vehicles
            objMotorists = GetMotorists(c)
            ' Always False at this point, so the motor vehicle scan always runs.
            If blnFired = False Then
                If Not c.MotorVehicle Is Nothing Then
                    For Each mv As typeMotorVehicle In c.MotorVehicle
                        'Fired if a MV's body type is in 1-10, 17, 18 and the vehicle has ANY person with a restraint system of 88
                        If Not mv Is Nothing AndAlso mv.VehicleInformation Is Nothing = False Then
                            ' -1 stands for a missing body type and matches none of the listed
                            ' codes, so such vehicles are skipped.
                            Dim enmBodyType As Integer = -1
                            If Not mv.VehicleBodyType Is Nothing Then
                                enmBodyType = mv.VehicleBodyType
                            End If
                            ' The non-short-circuit Or makes no difference here because every
                            ' operand is a plain integer comparison. For example, body type 7 or
                            ' 18 passes, while 11 or a missing type does not.
                            If enmBodyType = 1 Or enmBodyType = 2 Or enmBodyType = 3 Or _
                            enmBodyType = 4 Or enmBodyType = 5 Or enmBodyType = 6 Or _
                            enmBodyType = 7 Or enmBodyType = 8 Or enmBodyType = 9 Or _
                            enmBodyType = 10 Or enmBodyType = 17 Or enmBodyType = 18 Then

                                ' VehicleUnitTypeAndNumber is dereferenced without a Nothing
                                ' check; a missing one raises an exception that reaches
                                ' ThrowValidatorException.
                                Dim intMV As Integer = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                                ' Only vehicles with a unit number of 0 or more are paired with
                                ' people; a negative unit number skips the vehicle entirely.
                                If intMV > -1 Then
                                    'Now check the persons in the vehicle
                                    For Each motorist As typeMotorist In objMotorists
                                        ' A person belongs to this vehicle when their
                                        ' MotorVehicleUnitNumberOfPerson equals the vehicle's unit
                                        ' number.
                                        If Not motorist Is Nothing AndAlso motorist.MotorVehicleUnitNumberOfPerson = intMV Then
                                            'Check condition
                                            blnFired = (motorist.RestraintSystems.RestraintSystem Is Nothing = False AndAlso _
                                            motorist.RestraintSystems.RestraintSystem = 88)
                                            ' blnFired is reassigned for each matching person, so
                                            ' a False from one person never hides a later True;
                                            ' the search simply stops at the first True.
                                            If blnFired Then
                                                'Fired
                                                strFiredRuleInfo = "Person ID " & motorist.MotoristPersonalInformation.PersonID
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    ' Carries the inner exit outward so no further vehicles are
                                    ' examined after a hit.
                                    If blnFired Then Exit For
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            'Now check commercial vehicles
            If blnFired = False Then
                ' Same check for commercial vehicles, reached only when no motor vehicle fired.
                If Not c.CommercialVehicle Is Nothing Then
                    For Each mv As typeMotorVehicle In c.CommercialVehicle
                        'Fired if a MV's body type is in 1-10, 17, 18 and the vehicle has ANY person with a restraint system of 88
                        If Not mv Is Nothing AndAlso mv.VehicleInformation Is Nothing = False Then
                            Dim enmBodyType As Integer = -1
                            If Not mv.VehicleBodyType Is Nothing Then
                                enmBodyType = mv.VehicleBodyType
                            End If
                            If enmBodyType = 1 Or enmBodyType = 2 Or enmBodyType = 3 Or _
                            enmBodyType = 4 Or enmBodyType = 5 Or enmBodyType = 6 Or _
                            enmBodyType = 7 Or enmBodyType = 8 Or enmBodyType = 9 Or _
                            enmBodyType = 10 Or enmBodyType = 17 Or enmBodyType = 18 Then

                                ' The unit number is read exactly as for motor vehicles, with the
                                ' same exception path when the nested object is missing.
                                Dim intMV As Integer = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                                If intMV > -1 Then
                                    'Now check the persons in the vehicle
                                    For Each motorist As typeMotorist In objMotorists
                                        If Not motorist Is Nothing AndAlso motorist.MotorVehicleUnitNumberOfPerson = intMV Then
                                            'Check condition
                                            blnFired = (motorist.RestraintSystems.RestraintSystem Is Nothing = False AndAlso _
                                            motorist.RestraintSystems.RestraintSystem = 88)
                                            If blnFired Then
                                                'Fired
                                                strFiredRuleInfo = "Person ID " & motorist.MotoristPersonalInformation.PersonID
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    If blnFired Then Exit For
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' A single entry is added, with " | Person ID " and the captured ID placed between the
            ' rule id and the colon.
            If blnFired Then

                'Fired rule
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    objReturnValues.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                    objReturnValues.CountOfErrors += 1
                Else
                    objReturnValues.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                    objReturnValues.CountOfWarnings += 1
                End If
            End If

        Catch ex As Exception
            'Throw new validator exception
            ThrowValidatorException(ex)
        End Try

        ' Holds at most one error or one warning, since rule 017 reports only the first hit.
        Return objReturnValues
    End Function
    ''' <summary>
    ''' Checks people in vehicles of body type 11, 12, 15 or 16 for two independent conditions and
    ''' appends an entry per condition per person, so one person can add two entries. The first
    ''' condition applies only when the person's seating item is a non-bus seating position equal to
    ''' 11, and fires unless RestraintSystem is 99 or 88. The second applies to every matching
    ''' person and fires when HelmetUse is 88.
    ''' </summary>
    Private Function ApplyValidationRule018(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim objMotorists() As typeMotorist
        Dim strFiredRuleInfo As String = String.Empty
        ' Holds only the latest person's helmet result; each hit is reported immediately inside
        ' the loop.
        Dim blnFiredHelmetUse As Boolean = False
        ' Holds only the latest checked person's restraint result; reporting happens inside the
        ' loop, so the value is not needed afterwards.
        Dim blnFiredAbEjIndicator As Boolean = False
        Dim objReturnValues As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}

        Try
            'Get all motorists from the collision event in scope with all vehicles
            objMotorists = GetMotorists(c)

            If Not c.MotorVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.MotorVehicle
                    'Fired if a MV's body type is 11, 12, 15, 16
                    'the MV is a bus -  in school bus - and the Restraint System is atypical
                    If Not mv Is Nothing AndAlso mv.VehicleInformation Is Nothing = False Then
                        Dim enmBodyType As Integer = -1
                        ' IIf evaluates both branches and returns Object, which converts
                        ' implicitly to Integer; a missing body type becomes -1 and matches no
                        ' listed code.
                        enmBodyType = IIf(mv.VehicleBodyType Is Nothing = False, mv.VehicleBodyType, -1)
                        ' For example, body type 15 is checked, while 13 or 14 is not.
                        If enmBodyType = 11 Or enmBodyType = 12 Or _
                        enmBodyType = 15 Or enmBodyType = 16 Then

                            ' A missing unit number becomes -1, so such a vehicle is paired with
                            ' any people whose own unit number compares equal to -1.
                            Dim intMV As Integer = IIf(mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber Is Nothing = False, mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber, -1)
                            'Now check the persons in the vehicle
                            For Each motorist As typeMotorist In objMotorists
                                ' There is no check that the person's unit number is present; the
                                ' equality test alone decides membership.
                                If Not motorist Is Nothing AndAlso motorist.MotorVehicleUnitNumberOfPerson = intMV Then
                                    'Capture restraint system type for seating position of any non-bus seat
                                    Dim intBusSeatCode As Integer = -1
                                    If motorist.SeatingPosition Is Nothing = False Then
                                        If motorist.SeatingPosition.Item Is Nothing = False Then
                                            ' The TypeOf test guards the CInt conversion, so only
                                            ' items of that seating type are compared with 11;
                                            ' other seating item types skip the restraint check
                                            ' but still reach the helmet check.
                                            If TypeOf (motorist.SeatingPosition.Item) Is typeMotoristSeatingPositionNonBusSeatingPosition AndAlso _
                                            CInt(motorist.SeatingPosition.Item) = 11 Then
                                                ' A missing restraint code becomes -1, which is
                                                ' neither 99 nor 88, so it fires. For example, 99
                                                ' and 88 pass, while 3 or a blank fires.
                                                intBusSeatCode = IIf(motorist.RestraintSystems.RestraintSystem.HasValue, motorist.RestraintSystems.RestraintSystem, -1)
                                                ' And evaluates both sides, but both are plain
                                                ' comparisons, so the result is the same as with
                                                ' AndAlso.
                                                blnFiredAbEjIndicator = (Not intBusSeatCode = 99) And _
                                                (Not intBusSeatCode = 88)

                                                'If fired then capture
                                                If blnFiredAbEjIndicator Then
                                                    ' Overwritten for each hit, but the entry is
                                                    ' appended right away, so earlier person IDs are not
                                                    ' lost.
                                                    strFiredRuleInfo = "PersonID " & motorist.MotoristPersonalInformation.PersonID

                                                    ' Same error or warning choice as the other rules,
                                                    ' with " | PersonID " and the ID inside the
                                                    ' parentheses.
                                                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                        objReturnValues.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                                        objReturnValues.CountOfErrors += 1
                                                    Else
                                                        objReturnValues.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                                        objReturnValues.CountOfWarnings += 1
                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If

                                    ' Runs for every matching person, whatever their seating
                                    ' position; a missing HelmetUse falls back to the
                                    ' NotApplicable member, whose numeric value is then compared
                                    ' with 88.
                                    intBusSeatCode = IIf(motorist.RestraintSystems.HelmetUse.HasValue, motorist.RestraintSystems.HelmetUse, typeMotoristRestraintSystemsHelmetUse.NotApplicable)
                                    ' For example, HelmetUse 88 adds an entry, while any other
                                    ' code does not.
                                    blnFiredHelmetUse = (intBusSeatCode = 88)
                                    If blnFiredHelmetUse Then
                                        ' The helmet entry has the same text format as the
                                        ' restraint entry, so the two cannot be told apart by the
                                        ' message alone.
                                        strFiredRuleInfo = "PersonID " & motorist.MotoristPersonalInformation.PersonID

                                        If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                            objReturnValues.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                            objReturnValues.CountOfErrors += 1
                                        Else
                                            objReturnValues.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                            objReturnValues.CountOfWarnings += 1
                                        End If

                                    End If
                                End If
                            Next

                        End If
                    End If
                Next
            End If
            ' The commercial list is always scanned too, whatever the motor vehicle scan found,
            ' and its entries follow the motor vehicle ones.
            If Not c.CommercialVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.CommercialVehicle
                    'Fired if a MV's body type is 11, 12, 15, 16
                    'the MV is a bus -  in school bus - and the Restraint System is atypical
                    If Not mv Is Nothing AndAlso mv.VehicleInformation Is Nothing = False Then
                        Dim enmBodyType As Integer = -1
                        enmBodyType = IIf(mv.VehicleBodyType Is Nothing = False, mv.VehicleBodyType, -1)
                        If enmBodyType = 11 Or enmBodyType = 12 Or _
                        enmBodyType = 15 Or enmBodyType = 16 Then

                            ' Same unit number fallback to -1 as for motor vehicles.
                            Dim intMV As Integer = IIf(mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber Is Nothing = False, mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber, -1)
                            'Now check the persons in the vehicle
                            For Each motorist As typeMotorist In objMotorists
                                If Not motorist Is Nothing AndAlso motorist.MotorVehicleUnitNumberOfPerson = intMV Then
                                    'Capture restraint system type for seating position of any non-bus seat
                                    Dim intBusSeatCode As Integer = -1
                                    If motorist.SeatingPosition Is Nothing = False Then
                                        If motorist.SeatingPosition.Item Is Nothing = False Then
                                            If TypeOf (motorist.SeatingPosition.Item) Is typeMotoristSeatingPositionNonBusSeatingPosition AndAlso _
                                            CInt(motorist.SeatingPosition.Item) = 11 Then
                                                ' Same restraint test: anything other than 99 or 88,
                                                ' including a missing value, fires.
                                                intBusSeatCode = IIf(motorist.RestraintSystems.RestraintSystem.HasValue, motorist.RestraintSystems.RestraintSystem, -1)
                                                blnFiredAbEjIndicator = (Not intBusSeatCode = 99) And _
                                                (Not intBusSeatCode = 88)

                                                'If fired then capture
                                                If blnFiredAbEjIndicator Then
                                                    strFiredRuleInfo = "PersonID " & motorist.MotoristPersonalInformation.PersonID

                                                    If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                        objReturnValues.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                                        objReturnValues.CountOfErrors += 1
                                                    Else
                                                        objReturnValues.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                                        objReturnValues.CountOfWarnings += 1
                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If

                                    ' Helmet use is checked for every matching person in
                                    ' commercial vehicles as well.
                                    intBusSeatCode = IIf(motorist.RestraintSystems.HelmetUse.HasValue, motorist.RestraintSystems.HelmetUse, typeMotoristRestraintSystemsHelmetUse.NotApplicable)
                                    blnFiredHelmetUse = (intBusSeatCode = 88)
                                    If blnFiredHelmetUse Then
                                        strFiredRuleInfo = "PersonID " & motorist.MotoristPersonalInformation.PersonID

                                        If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                            objReturnValues.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                            objReturnValues.CountOfErrors += 1
                                        Else
                                            objReturnValues.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                            objReturnValues.CountOfWarnings += 1
                                        End If

                                    End If
                                End If
                            Next

                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            'Throw new validator exception
            ThrowValidatorException(ex)
        End Try

        ' May hold many entries, in motor-vehicle-then-commercial order and, within a person, with
        ' the restraint entry before the helmet entry.
        Return objReturnValues
    End Function
    ''' <summary>
    ''' Appends one entry per person whose AirBagDeployment holds a positive code other than 88, for
    ''' people in vehicles of body type 12 to 16. The message carries the vehicle unit number, so a
    ''' vehicle with several such people appears several times.
    ''' </summary>
    Private Function ApplyValidationRule019(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim objMotorists() As typeMotorist
        Dim strFiredRuleInfo As String = String.Empty
        Dim blnFired As Boolean = False
        Dim objReturnValues As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}

        Try
            'Get all motorists from the collision event in scope with all vehicles
            objMotorists = GetMotorists(c)

            If Not c.MotorVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.MotorVehicle
                    'Fired if a MV's body type is 12,13,14,15,16 and ANY associated Motorist has an 
                    'Air Bag Deployment (ab_ej_ind) value other than 88 (blank)
                    If Not mv Is Nothing AndAlso mv.VehicleInformation Is Nothing = False Then
                        Dim enmBodyType As Integer = -1
                        ' A missing body type becomes -1, which is outside 12 to 16, so the
                        ' vehicle is skipped.
                        enmBodyType = IIf(mv.VehicleBodyType Is Nothing = False, mv.VehicleBodyType, -1)
                        If enmBodyType = 12 Or enmBodyType = 13 Or _
                        enmBodyType = 14 Or enmBodyType = 15 Or enmBodyType = 16 Then

                            Dim intMV As Integer = -1
                            ' A missing unit number leaves -1; since people without a unit number
                            ' are excluded below, such a vehicle only pairs with people whose unit
                            ' number equals -1.
                            If mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber Is Nothing = False Then intMV = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber

                            'Now check the persons in the vehicle
                            For Each motorist As typeMotorist In objMotorists
                                ' Unlike rules 017, 018 and 020, people whose unit number is
                                ' Nothing are excluded before the comparison.
                                If Not motorist Is Nothing AndAlso motorist.motorVehicleUnitNumberOfPerson Is Nothing = False _
                                        AndAlso motorist.motorVehicleUnitNumberOfPerson = intMV Then

                                    'Check condition
                                    Dim intAbEj As Integer = 88
                                    ' Values of 0 or below are normalised to 88, which counts as
                                    ' blank. For example, 1 stays 1 and fires, 0 becomes 88 and
                                    ' does not fire, and 88 itself does not fire.
                                    intAbEj = IIf(CType(motorist.AirBagDeployment, Integer) > 0, motorist.AirBagDeployment, 88)

                                    'Fired if the airbag deployment field had any value
                                    blnFired = Not (intAbEj = 88)

                                    'If fired then capture
                                    If blnFired Then
                                        ' Identifies the vehicle, not the person, so several
                                        ' offenders in one vehicle give identical entries.
                                        strFiredRuleInfo = "VehicleID " & intMV.ToString

                                        If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                            objReturnValues.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                            objReturnValues.CountOfErrors += 1
                                        Else
                                            objReturnValues.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                            objReturnValues.CountOfWarnings += 1
                                        End If
                                    End If

                                End If
                            Next

                        End If
                    End If
                Next
            End If
            ' Commercial vehicles are scanned unconditionally with the same logic.
            If Not c.CommercialVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.CommercialVehicle
                    'Fired if a MV's body type is 12,13,14,15,16 and ANY associated Motorist has an 
                    'Air Bag Deployment (ab_ej_ind) value other than 88 (blank)
                    If Not mv Is Nothing AndAlso mv.VehicleInformation Is Nothing = False Then
                        Dim enmBodyType As Integer = -1
                        enmBodyType = IIf(mv.VehicleBodyType Is Nothing = False, mv.VehicleBodyType, -1)
                        If enmBodyType = 12 Or enmBodyType = 13 Or _
                        enmBodyType = 14 Or enmBodyType = 15 Or enmBodyType = 16 Then

                            Dim intMV As Integer = -1
                            If mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber Is Nothing = False Then intMV = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber

                            'Now check the persons in the vehicle
                            For Each motorist As typeMotorist In objMotorists
                                If Not motorist Is Nothing AndAlso motorist.motorVehicleUnitNumberOfPerson Is Nothing = False _
                                        AndAlso motorist.motorVehicleUnitNumberOfPerson = intMV Then

                                    'Check condition
                                    Dim intAbEj As Integer = 88
                                    ' Same normalisation: non-positive values count as 88 and do
                                    ' not fire.
                                    intAbEj = IIf(CType(motorist.AirBagDeployment, Integer) > 0, motorist.AirBagDeployment, 88)

                                    'Fired if the airbag deployment field had any value
                                    blnFired = Not (intAbEj = 88)

                                    'If fired then capture
                                    If blnFired Then
                                        strFiredRuleInfo = "VehicleID " & intMV.ToString

                                        If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                            objReturnValues.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                            objReturnValues.CountOfErrors += 1
                                        Else
                                            objReturnValues.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                            objReturnValues.CountOfWarnings += 1
                                        End If
                                    End If

                                End If
                            Next

                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            'Throw new validator exception
            ThrowValidatorException(ex)
        End Try

        ' Holds one entry per offending person across both vehicle lists.
        Return objReturnValues
    End Function
    ''' <summary>
    ''' Appends one entry per person in a vehicle of body type 11 or 12 whose seating position code
    ''' is outside the accepted set 11, 12, 13, 21, 22, 23, 50 to 55 and 99. For example, a code of
    ''' 52 passes, while 24 fires.
    ''' </summary>
    Private Function ApplyValidationRule020(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim objMotorists() As typeMotorist
        Dim strFiredRuleInfo As String = String.Empty
        Dim blnFired As Boolean = False
        Dim objReturnValues As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}

        Try
            'Get all motorists from the collision event in scope with all vehicles
            objMotorists = GetMotorists(c)

            If Not c.MotorVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.MotorVehicle
                    'Fired if a MV's body type is 11-12 and the vehicle has ANY person with a seat position
                    'that is not one of the codes 11, 12, 13, 21, 22, 23, 50...55, 99
                    If Not mv Is Nothing Then
                        'Now check the persons in the vehicle
                        If Not mv.VehicleBodyType Is Nothing _
                                AndAlso mv.VehicleInformation Is Nothing = False _
                                AndAlso (mv.VehicleBodyType = 11 OrElse mv.VehicleBodyType = 12) Then

                            ' Stays -1 when the unit number is missing.
                            Dim intMV As Integer = -1
                            If mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber Is Nothing = False Then intMV = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            For Each motorist As typeMotorist In objMotorists
                                ' Membership is decided by unit number alone; unlike rule 019,
                                ' there is no separate Nothing test on the person's unit number.
                                If Not motorist Is Nothing AndAlso motorist.motorVehicleUnitNumberOfPerson = intMV Then
                                    'Check condition
                                    With motorist.SeatingPosition
                                        ' Item is converted to Integer implicitly; a Nothing item
                                        ' becomes 0, which is outside the accepted set and so
                                        ' fires, and a Nothing SeatingPosition throws into
                                        ' ThrowValidatorException.
                                        Dim intSeatNDX As Integer = .Item
                                        ' The accepted codes are listed one by one, with 50
                                        ' through 55 as six separate comparisons, so a new code
                                        ' needs its own comparison here and in the commercial
                                        ' copy.
                                        blnFired = Not (intSeatNDX = 11 Or _
                                                        intSeatNDX = 12 Or _
                                                        intSeatNDX = 13 Or _
                                                        intSeatNDX = 21 Or _
                                                        intSeatNDX = 22 Or _
                                                        intSeatNDX = 23 Or _
                                                        intSeatNDX = 50 Or _
                                                        intSeatNDX = 51 Or _
                                                        intSeatNDX = 52 Or _
                                                        intSeatNDX = 53 Or _
                                                        intSeatNDX = 54 Or _
                                                        intSeatNDX = 55 Or _
                                                        intSeatNDX = 99)
                                    End With

                                    'If fired then capture
                                    If blnFired Then
                                        ' Uses the vehicle unit number, so the message does not
                                        ' say which person failed.
                                        strFiredRuleInfo = "VehicleID " & intMV.ToString

                                        If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                            objReturnValues.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                            objReturnValues.CountOfErrors += 1
                                        Else
                                            objReturnValues.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                            objReturnValues.CountOfWarnings += 1
                                        End If
                                    End If

                                End If
                            Next

                        End If
                    End If
                Next
            End If
            ' Commercial vehicles are always checked as well, with an identical accepted set.
            If Not c.CommercialVehicle Is Nothing Then
                For Each mv As typeMotorVehicle In c.CommercialVehicle
                    'Fired if a MV's body type is 11-12 and the vehicle has ANY person with a seat position
                    'that is not one of the codes 11, 12, 13, 21, 22, 23, 50...55, 99
                    If Not mv Is Nothing Then
                        'Now check the persons in the vehicle
                        If Not mv.VehicleBodyType Is Nothing _
                                AndAlso mv.VehicleInformation Is Nothing = False _
                                AndAlso (mv.VehicleBodyType = 11 OrElse mv.VehicleBodyType = 12) Then

                            Dim intMV As Integer = -1
                            If mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber Is Nothing = False Then intMV = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            For Each motorist As typeMotorist In objMotorists
                                If Not motorist Is Nothing AndAlso motorist.motorVehicleUnitNumberOfPerson = intMV Then
                                    'Check condition
                                    With motorist.SeatingPosition
                                        ' Same implicit conversion as above: an empty item counts
                                        ' as 0 and fires.
                                        Dim intSeatNDX As Integer = .Item
                                        blnFired = Not (intSeatNDX = 11 Or _
                                                        intSeatNDX = 12 Or _
                                                        intSeatNDX = 13 Or _
                                                        intSeatNDX = 21 Or _
                                                        intSeatNDX = 22 Or _
                                                        intSeatNDX = 23 Or _
                                                        intSeatNDX = 50 Or _
                                                        intSeatNDX = 51 Or _
                                                        intSeatNDX = 52 Or _
                                                        intSeatNDX = 53 Or _
                                                        intSeatNDX = 54 Or _
                                                        intSeatNDX = 55 Or _
                                                        intSeatNDX = 99)
                                    End With

                                    'If fired then capture
                                    If blnFired Then
                                        strFiredRuleInfo = "VehicleID " & intMV.ToString

                                        If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                            objReturnValues.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                            objReturnValues.CountOfErrors += 1
                                        Else
                                            objReturnValues.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & strFiredRuleInfo & "): " & r.RuleSummary
                                            objReturnValues.CountOfWarnings += 1
                                        End If
                                    End If

                                End If
                            Next

                        End If
                    End If
                Next
            End If


        Catch ex As Exception
            'Throw new validator exception
            ThrowValidatorException(ex)
        End Try

        ' Holds one entry per person whose seat code fell outside the accepted set.
        Return objReturnValues
    End Function

#End Region


End Class
