' Checks one crash record against six edit rules, each of which ties a motorist to the vehicle
' unit the motorist is recorded in. Each ApplyValidationRuleNNN function walks the motorists from
' GetMotorists and keeps those that meet a rule-specific trigger: a seating position, restraint
' and helmet values, ejection status, or a driver action. For each kept motorist it scans both the
' MotorVehicle and CommercialVehicle arrays for units whose unit number equals the motorist's, and
' tests one coded field of that unit against an allowed set. Every violation appends one
' CRLF-prefixed line to ErrorText or WarningText and bumps the matching count, depending on
' whether the rule is an Acceptance rule. The functions share no state; each builds its own result
' object, and exceptions are handed to ThrowValidatorException.
Imports System.Xml.Serialization

Partial Public Class EditRulesValidator

    ''' <summary>
    ''' Rule 035 looks only at motorists whose seating position item is item50. For each one it
    ''' finds every private or commercial unit with the same unit number and flags the motorist when
    ''' that unit's body type is not 17, 18 or 97. Both parameters are passed ByRef, but neither is
    ''' reassigned here.
    ''' </summary>
    Private Function ApplyValidationRule035(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim v_invalid_code As Boolean = False
        Dim v_msg_key As String = String.Empty
        Dim v_check_node As Boolean = False
        Dim v_vv50 As Boolean = False
        Dim v_vv54 As Boolean = False
        Dim v_vv55 As Boolean = False
        Dim vv48 As Integer = -1
        Dim v_seatpos As String = Nothing
        Dim v_vehicle_id As Integer = -1

        ' Both text fields start as empty strings so that each &= below appends to a known value,
        ' and a caller that gets nothing flagged sees empty text.
        Dim v_result As New EditRuleValidationResults
        v_result.ErrorText = String.Empty
        v_result.WarningText = String.Empty

        Try

            Dim v_nodeList As typeMotorist() = GetMotorists(c)

            For Each n As typeMotorist In v_nodeList

                If n Is Nothing Then Continue For
                ' A motorist whose seating position has no item is skipped rather than flagged, so
                ' a missing seating position never triggers this rule.
                If n.SeatingPosition.Item Is Nothing Then Continue For

                v_invalid_code = False

                ' The item's name is trimmed and lower-cased, so the comparison with "item50" does
                ' not depend on letter case or on surrounding spaces.
                v_seatpos = n.SeatingPosition.Item.ToString.Trim.ToLower

                v_vv50 = (v_seatpos = "item50")

                If v_vv50 Then
                    ' The person's unit number is converted to Integer once per motorist. Each
                    ' vehicle's UnitNumber is converted with CDbl below, so the match is a numeric
                    ' comparison.
                    v_vehicle_id = CInt(n.MotorVehicleUnitNumberOfPerson)
                    Dim v_vehicle_units_col As typeMotorVehicle() = c.MotorVehicle

                    If Not v_vehicle_units_col Is Nothing Then
                        For Each vu As typeMotorVehicle In v_vehicle_units_col
                            If Not vu Is Nothing Then
                                If CDbl(vu.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) = v_vehicle_id Then
                                    ' IIf evaluates both branches before it picks one. A unit with
                                    ' no body type gets vv48 = -1, which is outside the allowed
                                    ' set and is therefore reported.
                                    vv48 = CInt(IIf(vu.VehicleBodyType.HasValue, vu.VehicleBodyType, -1))
                                    ' The flag is true only when the code equals none of 17, 18 or
                                    ' 97. For example, body type 18 makes the middle test false,
                                    ' so nothing is reported; body type 5 makes all three tests
                                    ' true, so the motorist is reported.
                                    v_invalid_code = ((vv48 <> 17) And (vv48 <> 18) And (vv48 <> 97))
                                    If v_invalid_code Then
                                        ' The message key names the motorist by PersonID, so
                                        ' several flagged motorists in one crash can be told apart
                                        ' in the accumulated text.
                                        v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                                        ' Acceptance rules produce errors and any other RuleType
                                        ' produces warnings. For example, PersonID 3 adds a new
                                        ' line reading "* Error (Rule <SourceRuleID> | PersonID
                                        ' 3): <RuleSummary>" and raises CountOfErrors by one.
                                        If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                            v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                            v_result.CountOfErrors += 1
                                        Else
                                            v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                            v_result.CountOfWarnings += 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' Commercial vehicles are searched separately after private ones. A unit
                    ' number that appears in both arrays, or twice in one, yields one message for
                    ' each matching entry.
                    If Not c.CommercialVehicle Is Nothing Then
                        For Each m As typeMotorVehicle In c.CommercialVehicle
                            If Not m Is Nothing Then
                                If CDbl(m.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) = v_vehicle_id Then
                                    vv48 = CInt(IIf(m.VehicleBodyType.HasValue, m.VehicleBodyType, -1))
                                    v_invalid_code = ((vv48 <> 17) And (vv48 <> 18) And (vv48 <> 97))
                                    If v_invalid_code Then
                                        v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                                        If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                            v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                            v_result.CountOfErrors += 1
                                        Else
                                            v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                            v_result.CountOfWarnings += 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If 'VV50
            Next

        Catch ex As Exception
            ' The Return after this block runs only if ThrowValidatorException returns instead of
            ' throwing. In that case the caller gets whatever was accumulated before the failure.
            ThrowValidatorException(ex)
        End Try

        Return v_result

    End Function

    ''' <summary>
    ''' Rule 036 looks only at motorists seated in positions item50, item54 or item55, and requires
    ''' each one's restraint system code to be 0, 88, 97 or 99. No vehicle lookup is needed because
    ''' every value tested is on the motorist.
    ''' </summary>
    Private Function ApplyValidationRule036(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim v_invalid_code As Boolean = False
        Dim v_msg_key As String = String.Empty
        Dim v_check_node As Boolean = False
        Dim v_vv50 As Boolean = False
        Dim v_vv54 As Boolean = False
        Dim v_vv55 As Boolean = False
        Dim vv48 As Integer = -1
        Dim v_seatpos As String = Nothing
        Dim v_vehicle_id As Integer = -1

        Dim v_result As New EditRuleValidationResults
        v_result.ErrorText = String.Empty
        v_result.WarningText = String.Empty

        Try

            Dim v_nodeList As typeMotorist() = GetMotorists(c)

            For Each n As typeMotorist In v_nodeList

                If n Is Nothing Then Continue For
                If n.SeatingPosition.Item Is Nothing Then Continue For

                v_invalid_code = False

                v_seatpos = n.SeatingPosition.Item.ToString.Trim.ToLower

                ' Any one of the three seating names makes the motorist a candidate. The names are
                ' compared after the same trim and lower-casing used in rule 035.
                v_check_node = (v_seatpos = "item50") Or (v_seatpos = "item54") Or (v_seatpos = "item55")

                If v_check_node Then
                    ' A missing restraint value becomes -1, which fails every allowed comparison.
                    ' A candidate with no restraint recorded is therefore always reported.
                    Dim _vv56 As Integer = If(n.RestraintSystems.RestraintSystem.HasValue, n.RestraintSystems.RestraintSystem.Value, -1)
                    ' Worked values: restraint 88 makes the second test false, so the motorist
                    ' passes; restraint 5 makes all four tests true, so the motorist is flagged.
                    v_invalid_code = (_vv56 <> 0) And (_vv56 <> 88) And (_vv56 <> 97) And (_vv56 <> 99)
                    ' The key is cleared when the code is valid. It is only read in the block
                    ' below when the flag is set, so the cleared value never reaches the output.
                    If v_invalid_code Then
                        v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                    Else
                        v_msg_key = String.Empty
                    End If

                    If v_invalid_code Then
                        If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                            v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                            v_result.CountOfErrors += 1
                        Else
                            v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                            v_result.CountOfWarnings += 1
                        End If
                    End If

                End If 'v_vv50 or v_vv54 or v_vv55

            Next

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return v_result

    End Function

    ''' <summary>
    ''' Rule 037 targets motorists whose restraint code is 88 and who have no helmet-use value. For
    ''' each unit matching the motorist's unit number, it requires a body type in 1 through 10, 13,
    ''' 14, 17, 18 or 97.
    ''' </summary>
    Private Function ApplyValidationRule037(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim v_check_node As Boolean = False
        Dim v_msg_key As String = String.Empty
        Dim v_invalid_code As Boolean = Nothing
        Dim v_vv48 As Integer = -1
        Dim v_x As Integer = -1

        Dim v_result As New EditRuleValidationResults
        v_result.ErrorText = String.Empty
        v_result.WarningText = String.Empty

        Try

            Dim v_nodeList As typeMotorist() = GetMotorists(c)

            For Each n As typeMotorist In v_nodeList

                If n Is Nothing Then Continue For

                v_check_node = False

                ' Only motorists with a restraint value can trigger the rule. Restraint 88 with a
                ' helmet-use value present leaves v_check_node false, and the vehicle scan is
                ' skipped.
                If n.RestraintSystems.RestraintSystem.HasValue Then
                    Dim _vv56 As Integer = CInt(n.RestraintSystems.RestraintSystem.Value)
                    v_check_node = (_vv56 = 88) And Not n.RestraintSystems.HelmetUse.HasValue
                End If

                If v_check_node Then
                    If Not c.MotorVehicle Is Nothing Then
                        For Each v As typeMotorVehicle In c.MotorVehicle
                            ' The flag is reset for every vehicle, so a result from an earlier
                            ' matching unit is not reported again while a later, non-matching unit
                            ' is being visited.
                            v_invalid_code = False
                            If Not v Is Nothing Then
                                ' Here the unit numbers are compared directly, without the
                                ' CDbl/CInt conversion used in rule 035.
                                If v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber = n.MotorVehicleUnitNumberOfPerson Then
                                    v_vv48 = CInt(v.VehicleBodyType.Value)
                                    ' Codes 11, 12, 15, 16 and anything above 18 other than 97 are
                                    ' flagged. For example, body type 12 fails every test and is
                                    ' reported, while 14 matches one allowed value and passes.
                                    v_invalid_code = (v_vv48 <> 1) And (v_vv48 <> 2) And (v_vv48 <> 3) And (v_vv48 <> 4) And (v_vv48 <> 5) And _
                                                     (v_vv48 <> 6) And (v_vv48 <> 7) And (v_vv48 <> 8) And (v_vv48 <> 9) And (v_vv48 <> 10) And _
                                                     (v_vv48 <> 13) And (v_vv48 <> 14) And (v_vv48 <> 17) And (v_vv48 <> 18) And (v_vv48 <> 97)
                                    If v_invalid_code Then
                                        v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                                    Else
                                        v_msg_key = String.Empty
                                    End If
                                End If
                            End If 'check v null

                            If v_invalid_code Then
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfErrors += 1
                                Else
                                    v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfWarnings += 1
                                End If
                            End If

                        Next
                    End If

                    ' The same test is repeated for commercial units. A person whose unit number
                    ' appears in both arrays is checked against each matching entry.
                    If Not c.CommercialVehicle Is Nothing Then
                        For Each v As typeMotorVehicle In c.CommercialVehicle
                            v_invalid_code = False
                            If Not v Is Nothing Then
                                If v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber = n.MotorVehicleUnitNumberOfPerson Then
                                    v_vv48 = CInt(v.VehicleBodyType.Value)
                                    v_invalid_code = (v_vv48 <> 1) And (v_vv48 <> 2) And (v_vv48 <> 3) And (v_vv48 <> 4) And (v_vv48 <> 5) And _
                                         (v_vv48 <> 6) And (v_vv48 <> 7) And (v_vv48 <> 8) And (v_vv48 <> 9) And (v_vv48 <> 10) And _
                                         (v_vv48 <> 13) And (v_vv48 <> 14) And (v_vv48 <> 17) And (v_vv48 <> 18) And (v_vv48 <> 97)
                                    If v_invalid_code Then
                                        v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                                    Else
                                        v_msg_key = String.Empty
                                    End If
                                End If
                            End If 'check v null

                            If v_invalid_code Then
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfErrors += 1
                                Else
                                    v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfWarnings += 1
                                End If
                            End If

                        Next
                    End If

                End If
            Next

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return v_result

    End Function

    ''' <summary>
    ''' Rule 038 skips motorists with no personal information or with PersonID 88. It targets those
    ''' whose ejection status is NotApplicable, and requires the matching unit's body type to be 11
    ''' through 16 or 97.
    ''' </summary>
    Private Function ApplyValidationRule038(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim v_check_node As Boolean = False
        Dim v_msg_key As String = String.Empty
        Dim v_invalid_code As Boolean = Nothing
        Dim v_vv48 As Integer = -1
        Dim v_x As Integer = -1

        Dim v_result As New EditRuleValidationResults
        v_result.ErrorText = String.Empty
        v_result.WarningText = String.Empty

        Try

            Dim v_nodeList As typeMotorist() = GetMotorists(c)

            For Each n As typeMotorist In v_nodeList

                If n Is Nothing Then Continue For
                ' This guard runs before PersonID is read on the next line and before it is used
                ' in the message key.
                If n.MotoristPersonalInformation Is Nothing Then Continue For
                If n.MotoristPersonalInformation.PersonID = 88 Then Continue For

                ' Only the NotApplicable ejection status makes a motorist a candidate; every other
                ' status skips the vehicle scan.
                v_check_node = (n.EjectionStatus = typeMotoristEjectionStatus.NotApplicable)

                If v_check_node Then
                    If Not c.MotorVehicle Is Nothing Then
                        For Each v As typeMotorVehicle In c.MotorVehicle
                            v_invalid_code = False
                            ' AndAlso stops the checks in order: a Nothing vehicle or a unit
                            ' without a body type is dropped before its unit number is compared.
                            ' Units with no body type are never reported by this rule.
                            If Not v Is Nothing AndAlso v.VehicleBodyType.HasValue AndAlso v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber = n.MotorVehicleUnitNumberOfPerson Then
                                v_vv48 = CInt(v.VehicleBodyType.Value)
                                ' Worked values: body type 15 equals an allowed code and passes,
                                ' while body type 3 differs from all seven codes and is flagged.
                                v_invalid_code = (v_vv48 <> 11) And (v_vv48 <> 12) And (v_vv48 <> 13) And (v_vv48 <> 14) And (v_vv48 <> 15) And (v_vv48 <> 16) And (v_vv48 <> 97)
                                If v_invalid_code Then
                                    v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                                Else
                                    v_msg_key = String.Empty
                                End If
                            End If 'check v null

                            If v_invalid_code Then
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfErrors += 1
                                Else
                                    v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfWarnings += 1
                                End If
                            End If

                        Next
                    End If

                    ' Commercial units get the identical guard and test, and each matching entry
                    ' contributes its own message.
                    If Not c.CommercialVehicle Is Nothing Then
                        For Each v As typeMotorVehicle In c.CommercialVehicle
                            v_invalid_code = False
                            If Not v Is Nothing AndAlso v.VehicleBodyType.HasValue AndAlso v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber = n.MotorVehicleUnitNumberOfPerson Then
                                v_vv48 = CInt(v.VehicleBodyType.Value)
                                v_invalid_code = (v_vv48 <> 11) And (v_vv48 <> 12) And (v_vv48 <> 13) And (v_vv48 <> 14) And (v_vv48 <> 15) And (v_vv48 <> 16) And (v_vv48 <> 97)
                                If v_invalid_code Then
                                    v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                                Else
                                    v_msg_key = String.Empty
                                End If
                            End If 'check v null

                            If v_invalid_code Then
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfErrors += 1
                                Else
                                    v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfWarnings += 1
                                End If
                            End If

                        Next
                    End If

                End If
            Next

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return v_result

    End Function

    ''' <summary>
    ''' Rule 039 targets motorists whose driver actions include ImproperTurn. It requires every unit
    ''' matching the motorist's unit number to have a vehicle action of 6, 7 or 8.
    ''' </summary>
    Private Function ApplyValidationRule039(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim v_msg_key As String = String.Empty
        Dim v_invalid_code As Boolean = False
        Dim v_code_improperturn As Boolean = False
        Dim v_invalid_vehicleaction As Boolean = False
        Dim vv46 As Integer = -1
        Dim vv47 As Integer = -1

        Dim v_result As New EditRuleValidationResults
        v_result.ErrorText = String.Empty
        v_result.WarningText = String.Empty

        Try

            Dim v_nodeList As typeMotorist() = GetMotorists(c)

            For Each n As typeMotorist In v_nodeList

                If n Is Nothing Then Continue For
                If n.DriverActions Is Nothing Then Continue For
                ' A present but empty action array is skipped here, before LBound and UBound are
                ' used.
                If n.DriverActions.Length <= 0 Then Continue For

                v_code_improperturn = False
                ' Action entries without a value are ignored. Exit For sits inside a Select Case,
                ' which is not a loop, so it leaves only this For i scan: one ImproperTurn entry
                ' is enough, and the outer motorist loop carries on.
                For i As Integer = LBound(n.DriverActions) To UBound(n.DriverActions)
                    If n.DriverActions(i).HasValue Then
                        Select Case n.DriverActions(i).Value
                            Case typeMotoristDriverActions.ImproperTurn
                                v_code_improperturn = True
                                Exit For
                        End Select
                    End If
                Next

                If v_code_improperturn Then

                    If Not c.MotorVehicle Is Nothing Then
                        For Each v As typeMotorVehicle In c.MotorVehicle
                            ' The flag is reset for each vehicle, so only units whose unit number
                            ' matches can raise a message.
                            v_invalid_vehicleaction = False
                            If Not v Is Nothing AndAlso v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber = n.MotorVehicleUnitNumberOfPerson Then
                                ' The vehicle action is read through .Value on the matched unit
                                ' and converted to Integer for the comparisons below.
                                vv47 = CInt(v.VehicleInformation.VehicleAction.Value)
                                ' Worked values: action 7 matches an allowed code and passes,
                                ' while action 3 differs from 6, 7 and 8 and is reported.
                                v_invalid_vehicleaction = (vv47 <> 6) And (vv47 <> 7) And (vv47 <> 8)

                                If v_invalid_vehicleaction Then
                                    v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                                Else
                                    v_msg_key = String.Empty
                                End If
                            End If

                            If v_invalid_vehicleaction Then
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfErrors += 1
                                Else
                                    v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfWarnings += 1
                                End If
                            End If
                        Next
                    End If

                    ' Commercial units are tested the same way, after private ones, so a match in
                    ' both arrays reports twice.
                    If Not c.CommercialVehicle Is Nothing Then
                        For Each v As typeMotorVehicle In c.CommercialVehicle
                            v_invalid_vehicleaction = False
                            If Not v Is Nothing AndAlso v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber = n.MotorVehicleUnitNumberOfPerson Then
                                vv47 = CInt(v.VehicleInformation.VehicleAction.Value)
                                v_invalid_vehicleaction = (vv47 <> 6) And (vv47 <> 7) And (vv47 <> 8)

                                If v_invalid_vehicleaction Then
                                    v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                                Else
                                    v_msg_key = String.Empty
                                End If
                            End If

                            If v_invalid_vehicleaction Then
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfErrors += 1
                                Else
                                    v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfWarnings += 1
                                End If
                            End If
                        Next
                    End If
                End If
            Next

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return v_result

    End Function

    ''' <summary>
    ''' Rule 040 targets motorists whose driver actions include ImproperBacking, and requires every
    ''' matching unit's vehicle action to be exactly 3.
    ''' </summary>
    Private Function ApplyValidationRule040(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim v_msg_key As String = String.Empty
        Dim v_invalid_code As Boolean = False
        Dim v_code_improperbacking As Boolean = False
        Dim v_invalid_vehicleaction As Boolean = False
        Dim vv46 As Integer = -1
        Dim vv47 As Integer = -1

        Dim v_result As New EditRuleValidationResults
        v_result.ErrorText = String.Empty
        v_result.WarningText = String.Empty

        Try

            Dim v_nodeList As typeMotorist() = GetMotorists(c)

            For Each n As typeMotorist In v_nodeList

                If n Is Nothing Then Continue For
                If n.DriverActions Is Nothing Then Continue For

                ' There is no Length guard here. An empty array has LBound 0 and UBound -1, so the
                ' scan below does not run and the flag stays false.
                v_code_improperbacking = False
                For i As Integer = LBound(n.DriverActions) To UBound(n.DriverActions)
                    If n.DriverActions(i).HasValue Then
                        Select Case n.DriverActions(i).Value
                            ' The first ImproperBacking entry ends the scan, in the same way as in
                            ' rule 039.
                            Case typeMotoristDriverActions.ImproperBacking
                                v_code_improperbacking = True
                                Exit For
                        End Select
                    End If
                Next

                If v_code_improperbacking Then

                    If Not c.MotorVehicle Is Nothing Then
                        For Each v As typeMotorVehicle In c.MotorVehicle
                            v_invalid_vehicleaction = False
                            If Not v Is Nothing AndAlso v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber = n.MotorVehicleUnitNumberOfPerson Then
                                vv47 = CInt(v.VehicleInformation.VehicleAction.Value)
                                ' Only code 3 is accepted. For example, action 4 is reported and
                                ' action 3 is not.
                                v_invalid_vehicleaction = (vv47 <> 3)

                                If v_invalid_vehicleaction Then
                                    v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                                Else
                                    v_msg_key = String.Empty
                                End If
                            End If

                            If v_invalid_vehicleaction Then
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfErrors += 1
                                Else
                                    v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfWarnings += 1
                                End If
                            End If
                        Next
                    End If

                    ' Commercial units are checked with the same single-code test.
                    If Not c.CommercialVehicle Is Nothing Then
                        For Each v As typeMotorVehicle In c.CommercialVehicle
                            v_invalid_vehicleaction = False
                            If Not v Is Nothing AndAlso v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber = n.MotorVehicleUnitNumberOfPerson Then
                                vv47 = CInt(v.VehicleInformation.VehicleAction.Value)
                                v_invalid_vehicleaction = (vv47 <> 3)

                                If v_invalid_vehicleaction Then
                                    v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                                Else
                                    v_msg_key = String.Empty
                                End If
                            End If

                            If v_invalid_vehicleaction Then
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfErrors += 1
                                Else
                                    v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfWarnings += 1
                                End If
                            End If
                        Next
                    End If
                End If
            Next

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return v_result

    End Function

    ''' <summary>
    ''' Rule 041 targets motorists whose driver actions include ImproperPassing, and requires every
    ''' matching unit's vehicle action to be 5 or 14. It adds guards so that incomplete records are
    ''' skipped rather than dereferenced.
    ''' </summary>
    Private Function ApplyValidationRule041(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim v_msg_key As String = String.Empty
        Dim v_invalid_code As Boolean = False
        Dim v_code_improperpassing As Boolean = False
        Dim v_invalid_vehicleaction As Boolean = False
        Dim vv46 As Integer = -1
        Dim vv47 As Integer = -1

        Dim v_result As New EditRuleValidationResults
        v_result.ErrorText = String.Empty
        v_result.WarningText = String.Empty

        Try

            Dim v_nodeList As typeMotorist() = GetMotorists(c)

            For Each n As typeMotorist In v_nodeList

                If n Is Nothing Then Continue For
                If n.DriverActions Is Nothing Then Continue For
                ' A motorist without a unit number is skipped, since no unit could be matched to
                ' it.
                If n.MotorVehicleUnitNumberOfPerson Is Nothing Then Continue For

                v_code_improperpassing = False
                For i As Integer = LBound(n.DriverActions) To UBound(n.DriverActions)
                    If n.DriverActions(i).HasValue Then
                        Select Case n.DriverActions(i).Value
                            ' The scan stops at the first ImproperPassing entry; Exit For leaves
                            ' only the For i loop.
                            Case typeMotoristDriverActions.ImproperPassing
                                v_code_improperpassing = True
                                Exit For
                        End Select
                    End If
                Next

                If v_code_improperpassing Then

                    If Not c.MotorVehicle Is Nothing Then
                        For Each v As typeMotorVehicle In c.MotorVehicle
                            v_invalid_vehicleaction = False
                            ' A unit is tested only when it has VehicleInformation, a vehicle
                            ' action, unit type-and-number data and a unit number equal to the
                            ' motorist's. A unit missing any of these is passed over silently and
                            ' never reported.
                            If Not v Is Nothing AndAlso v.VehicleInformation IsNot Nothing AndAlso v.VehicleInformation.VehicleAction.HasValue AndAlso _
                                v.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing AndAlso v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber IsNot Nothing AndAlso _
                                v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber = n.MotorVehicleUnitNumberOfPerson Then
                                vv47 = CInt(v.VehicleInformation.VehicleAction.Value)
                                ' Worked values: action 14 passes, while action 6 fails both
                                ' comparisons and is flagged.
                                v_invalid_vehicleaction = (vv47 <> 5) And (vv47 <> 14)

                                If v_invalid_vehicleaction Then
                                    v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                                Else
                                    v_msg_key = String.Empty
                                End If
                            End If

                            If v_invalid_vehicleaction Then
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfErrors += 1
                                Else
                                    v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfWarnings += 1
                                End If
                            End If
                        Next
                    End If

                    ' Commercial units go through the same chain of guards and the same two-code
                    ' test.
                    If Not c.CommercialVehicle Is Nothing Then
                        For Each v As typeMotorVehicle In c.CommercialVehicle
                            v_invalid_vehicleaction = False
                            If Not v Is Nothing AndAlso v.VehicleInformation IsNot Nothing AndAlso v.VehicleInformation.VehicleAction.HasValue AndAlso _
                                v.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing AndAlso v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber IsNot Nothing AndAlso _
                                v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber = n.MotorVehicleUnitNumberOfPerson Then
                                vv47 = CInt(v.VehicleInformation.VehicleAction.Value)
                                v_invalid_vehicleaction = (vv47 <> 5) And (vv47 <> 14)

                                If v_invalid_vehicleaction Then
                                    v_msg_key = "PersonID " & n.MotoristPersonalInformation.PersonID
                                Else
                                    v_msg_key = String.Empty
                                End If
                            End If

                            If v_invalid_vehicleaction Then
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    v_result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfErrors += 1
                                Else
                                    v_result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & v_msg_key & "): " & r.RuleSummary
                                    v_result.CountOfWarnings += 1
                                End If
                            End If
                        Next
                    End If
                End If
            Next

        Catch ex As Exception
            ' As in the other rules, the result below is returned only if ThrowValidatorException
            ' comes back without throwing.
            ThrowValidatorException(ex)
        End Try

        Return v_result

    End Function

End Class
