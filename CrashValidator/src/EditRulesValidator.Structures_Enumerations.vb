' Checks one crash record against individual edit rules, each of which returns an
' EditRuleValidationResults that tallies its findings and gathers their message text. Every rule
' method starts from empty text and zero counts. It then walks the relevant parts of the crash
' (motor vehicles, commercial vehicles, the case summary or motorists). For each violation it
' appends one line to the error text or to the warning text, depending on whether the passed
' ValidationRule is an acceptance rule. Any exception raised during a check is handed to
' ThrowValidatorException. The structures in the first region carry rule metadata, per-rule
' results and rejection details for the rest of the class.
Imports System
Imports System.ComponentModel


Partial Public Class EditRulesValidator

#Region "Structures and Enumerations"

    ''' <summary>
    ''' Numeric values are explicit, so Warning stays 0 and Acceptance stays 1 wherever the enum is
    ''' stored or compared as an integer. The rule methods below compare against
    ''' ValidationRule.RuleTypes, not this enum.
    ''' </summary>
    Public Enum RuleTypes
        Warning = 0
        Acceptance = 1
    End Enum

    ''' <summary>
    ''' Holds a rule's identity, text and type as plain fields; being a structure, it is copied on
    ''' assignment.
    ''' </summary>
    Public Structure ValidationRuleProperties
        Public RuleID As Integer
        Public RuleTitle As String
        Public RuleSummary As String
        Public RuleDetails As String
        Public RuleType As RuleTypes
    End Structure

    ''' <summary>
    ''' Result of one rule run. Each counter rises by one for every line appended to the matching
    ''' text, so CountOfErrors equals the number of error lines in ErrorText. Among the methods
    ''' here, only rule 144 sets HasTemporaryWarning, and only on its warning path.
    ''' </summary>
    Public Structure EditRuleValidationResults
        Public CountOfErrors As Integer
        Public CountOfWarnings As Integer
        Public ErrorText As String
        Public WarningText As String
        Public CaseSummaryText As String
        Public HasTemporaryWarning As Boolean
    End Structure

    ''' <summary>
    ''' Records a single rejected case together with the element and value that caused the
    ''' rejection.
    ''' </summary>
    Public Structure Rejection
        Public CaseNumber As String
        Public Description As String
        Public OffendingElement As String
        Public OffendingElementValue As String
    End Structure

#End Region

#Region "Validation Rules 141 - 145"

    ''' <summary>
    ''' Flags each motor or commercial vehicle whose VehicleInformation is present but has no
    ''' SpecialFunctionOfVehicleInOperation value; a vehicle with no VehicleInformation is passed
    ''' over, not flagged. Example: under an acceptance rule, two motor vehicles and one commercial
    ''' vehicle lacking the value give CountOfErrors 3 and three error lines. Each line is tagged
    ''' with that vehicle's unit number.
    ''' </summary>
    Private Function ApplyValidationRule141(ByRef crash As CrashesCrash, ByRef rule As ValidationRule) As EditRuleValidationResults
        Dim results As New EditRuleValidationResults
        ' The text fields start empty rather than Nothing, so the appends below build on an empty
        ' string. Each appended entry begins with vbCrLf, so any non-empty text starts with a line
        ' break.
        results.ErrorText = String.Empty
        results.WarningText = String.Empty
        Try
            If crash.MotorVehicle IsNot Nothing Then
                For Each vehicle As typeMotorVehicle In crash.MotorVehicle
                    If vehicle IsNot Nothing AndAlso vehicle.VehicleInformation IsNot Nothing AndAlso Not vehicle.VehicleInformation.SpecialFunctionOfVehicleInOperation.HasValue Then
                        Dim vehicleId As String = "VehicleID " & vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        ' The rule's type alone picks the bucket: an acceptance rule produces
                        ' errors, and any other type produces warnings.
                        If rule.RuleType = ValidationRule.RuleTypes.Acceptance Then
                            results.ErrorText = results.ErrorText & vbCrLf & "* Error (Rule " & rule.SourceRuleID & " | " & vehicleId & "): " & rule.RuleSummary
                            results.CountOfErrors += 1
                        Else
                            results.WarningText = results.WarningText & vbCrLf & "* Warning (Rule " & rule.SourceRuleID & " | " & vehicleId & "): " & rule.RuleSummary
                            results.CountOfWarnings += 1
                        End If
                    End If
                Next
            End If
            ' Commercial vehicles are checked after, and independently of, motor vehicles, so
            ' their findings follow in the text and add to the same counts.
            If crash.CommercialVehicle IsNot Nothing Then
                For Each vehicle As typeMotorVehicle In crash.CommercialVehicle
                    If vehicle IsNot Nothing AndAlso vehicle.VehicleInformation IsNot Nothing AndAlso Not vehicle.VehicleInformation.SpecialFunctionOfVehicleInOperation.HasValue Then
                        Dim vehicleId As String = "VehicleID " & vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If rule.RuleType = ValidationRule.RuleTypes.Acceptance Then
                            results.ErrorText = results.ErrorText & vbCrLf & "* Error (Rule " & rule.SourceRuleID & " | " & vehicleId & "): " & rule.RuleSummary
                            results.CountOfErrors += 1
                        Else
                            results.WarningText = results.WarningText & vbCrLf & "* Warning (Rule " & rule.SourceRuleID & " | " & vehicleId & "): " & rule.RuleSummary
                            results.CountOfWarnings += 1
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any failure while walking the crash goes to ThrowValidatorException instead of being
            ' folded into the counts.
            ThrowValidatorException(ex)
        End Try
        Return results
    End Function

    ''' <summary>
    ''' Same walk as rule 141 over motor and then commercial vehicles, but the missing value tested
    ''' is EmergencyVehicleUse.
    ''' </summary>
    Private Function ApplyValidationRule142(ByRef crash As CrashesCrash, ByRef rule As ValidationRule) As EditRuleValidationResults
        Dim results As New EditRuleValidationResults
        results.ErrorText = String.Empty
        results.WarningText = String.Empty
        Try
            If crash.MotorVehicle IsNot Nothing Then
                For Each vehicle As typeMotorVehicle In crash.MotorVehicle
                    If vehicle IsNot Nothing AndAlso vehicle.VehicleInformation IsNot Nothing AndAlso Not vehicle.VehicleInformation.EmergencyVehicleUse.HasValue Then
                        Dim vehicleId As String = "VehicleID " & vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If rule.RuleType = ValidationRule.RuleTypes.Acceptance Then
                            results.ErrorText = results.ErrorText & vbCrLf & "* Error (Rule " & rule.SourceRuleID & " | " & vehicleId & "): " & rule.RuleSummary
                            results.CountOfErrors += 1
                        Else
                            results.WarningText = results.WarningText & vbCrLf & "* Warning (Rule " & rule.SourceRuleID & " | " & vehicleId & "): " & rule.RuleSummary
                            results.CountOfWarnings += 1
                        End If
                    End If
                Next
            End If
            If crash.CommercialVehicle IsNot Nothing Then
                For Each vehicle As typeMotorVehicle In crash.CommercialVehicle
                    If vehicle IsNot Nothing AndAlso vehicle.VehicleInformation IsNot Nothing AndAlso Not vehicle.VehicleInformation.EmergencyVehicleUse.HasValue Then
                        Dim vehicleId As String = "VehicleID " & vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If rule.RuleType = ValidationRule.RuleTypes.Acceptance Then
                            results.ErrorText = results.ErrorText & vbCrLf & "* Error (Rule " & rule.SourceRuleID & " | " & vehicleId & "): " & rule.RuleSummary
                            results.CountOfErrors += 1
                        Else
                            results.WarningText = results.WarningText & vbCrLf & "* Warning (Rule " & rule.SourceRuleID & " | " & vehicleId & "): " & rule.RuleSummary
                            results.CountOfWarnings += 1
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
    ''' Produces at most one finding for the whole crash, with no vehicle tag. It fires only when
    ''' CaseSummary, CrashSummary and WorkZoneRelated all exist and IsCrashRelatedToAWorkZone has no
    ''' value. If any link of that chain is absent, nothing is reported.
    ''' </summary>
    Private Function ApplyValidationRule143(ByRef crash As CrashesCrash, ByRef rule As ValidationRule) As EditRuleValidationResults
        Dim results As New EditRuleValidationResults
        results.ErrorText = String.Empty
        results.WarningText = String.Empty
        Try
            If crash.CaseSummary IsNot Nothing AndAlso crash.CaseSummary.CrashSummary IsNot Nothing AndAlso crash.CaseSummary.CrashSummary.WorkZoneRelated IsNot Nothing AndAlso Not crash.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone.HasValue Then
                If rule.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    results.ErrorText = results.ErrorText & vbCrLf & "* Error (Rule " & rule.SourceRuleID & "): " & rule.RuleSummary
                    results.CountOfErrors += 1
                Else
                    results.WarningText = results.WarningText & vbCrLf & "* Warning (Rule " & rule.SourceRuleID & "): " & rule.RuleSummary
                    results.CountOfWarnings += 1
                End If
            End If
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return results
    End Function

    ''' <summary>
    ''' Examines only commercial vehicles, and only when
    ''' Utilities.IsQualifyingCommercialVehicleCrash accepts the crash. A vehicle with
    ''' MotorCarrierIdentification present is flagged once if any of carrier name, street, city,
    ''' state or postal code is missing or empty, however many of them are missing. A vehicle with
    ''' no MotorCarrierIdentification is not flagged.
    ''' </summary>
    Private Function ApplyValidationRule144(ByRef crash As CrashesCrash, ByRef rule As ValidationRule) As EditRuleValidationResults
        Dim results As New EditRuleValidationResults
        results.ErrorText = String.Empty
        results.WarningText = String.Empty
        Try
            If Utilities.IsQualifyingCommercialVehicleCrash(crash) AndAlso crash.CommercialVehicle IsNot Nothing Then
                For Each vehicle As typeMotorVehicle In crash.CommercialVehicle
                    If vehicle IsNot Nothing AndAlso vehicle.MotorCarrierIdentification IsNot Nothing Then
                        ' OrElse short-circuits left to right, so CarrierAddress is tested for
                        ' Nothing before its members are read, and StateCode.HasValue is tested
                        ' before StateCode.Value is read.
                        If String.IsNullOrEmpty(vehicle.MotorCarrierIdentification.CarrierName) OrElse
                            vehicle.MotorCarrierIdentification.CarrierAddress Is Nothing OrElse
                            String.IsNullOrEmpty(vehicle.MotorCarrierIdentification.CarrierAddress.StreetAddressOrPostOfficeBox) OrElse
                            String.IsNullOrEmpty(vehicle.MotorCarrierIdentification.CarrierAddress.City) OrElse
                            Not vehicle.MotorCarrierIdentification.CarrierAddress.StateCode.HasValue OrElse
                            String.IsNullOrEmpty(CStr(vehicle.MotorCarrierIdentification.CarrierAddress.StateCode.Value)) OrElse
                            String.IsNullOrEmpty(vehicle.MotorCarrierIdentification.CarrierAddress.PostalCode) Then
                            ' A flagged vehicle without VehicleInformation is still reported,
                            ' tagged as "VehicleID " with nothing after it.
                            Dim vehicleId As String = "VehicleID " & If(vehicle.VehicleInformation IsNot Nothing, vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber, String.Empty)
                            If rule.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                results.ErrorText = results.ErrorText & vbCrLf & "* Error (Rule " & rule.SourceRuleID & " | " & vehicleId & "): " & rule.RuleSummary
                                results.CountOfErrors += 1
                            Else
                                results.WarningText = results.WarningText & vbCrLf & "* Warning (Rule " & rule.SourceRuleID & " | " & vehicleId & "): " & rule.RuleSummary
                                results.CountOfWarnings += 1
                                ' Only the warning path marks the result as temporary; an
                                ' acceptance-rule finding leaves HasTemporaryWarning False.
                                results.HasTemporaryWarning = True
                            End If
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
    ''' Reports each motorist whose stated vehicle unit number matches no vehicle in the crash.
    ''' Motorists with no personal information or an empty unit number are skipped. Example: a
    ''' motorist in unit "3", when the vehicles are units "1" and "2", yields one finding tagged
    ''' with that motorist's PersonID.
    ''' </summary>
    Private Function ApplyValidationRule145(ByRef crash As CrashesCrash, ByRef rule As ValidationRule) As EditRuleValidationResults
        Dim results As New EditRuleValidationResults
        results.ErrorText = String.Empty
        results.WarningText = String.Empty
        Try
            Dim motorists As typeMotorist() = GetMotorists(crash)
            For Each motorist As typeMotorist In motorists
                If motorist IsNot Nothing AndAlso motorist.MotoristPersonalInformation IsNot Nothing AndAlso Not String.IsNullOrEmpty(motorist.MotorVehicleUnitNumberOfPerson) Then
                    Dim vehicleFound As Boolean = False
                    ' Motor vehicles are searched first, and Exit For stops at the first match.
                    ' The commercial list is searched only if no motor vehicle matched, so a match
                    ' in either list clears the motorist.
                    If crash.MotorVehicle IsNot Nothing Then
                        For Each vehicle As typeMotorVehicle In crash.MotorVehicle
                            ' Matching is plain string equality on UnitNumber, so "1" and "01"
                            ' count as different units.
                            If vehicle IsNot Nothing AndAlso vehicle.VehicleInformation IsNot Nothing AndAlso vehicle.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing AndAlso vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber IsNot Nothing AndAlso vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber = motorist.MotorVehicleUnitNumberOfPerson Then
                                vehicleFound = True
                                Exit For
                            End If
                        Next
                    End If
                    If Not vehicleFound AndAlso crash.CommercialVehicle IsNot Nothing Then
                        For Each vehicle As typeMotorVehicle In crash.CommercialVehicle
                            If vehicle IsNot Nothing AndAlso vehicle.VehicleInformation IsNot Nothing AndAlso vehicle.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing AndAlso vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber IsNot Nothing AndAlso vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber = motorist.MotorVehicleUnitNumberOfPerson Then
                                vehicleFound = True
                                Exit For
                            End If
                        Next
                    End If
                    If Not vehicleFound Then
                        Dim personId As String = "Person ID " & motorist.MotoristPersonalInformation.PersonID
                        If rule.RuleType = ValidationRule.RuleTypes.Acceptance Then
                            results.ErrorText = results.ErrorText & vbCrLf & "* Error (Rule " & rule.SourceRuleID & " | " & personId & "): " & rule.RuleSummary
                            results.CountOfErrors += 1
                        Else
                            results.WarningText = results.WarningText & vbCrLf & "* Warning (Rule " & rule.SourceRuleID & " | " & personId & "): " & rule.RuleSummary
                            results.CountOfWarnings += 1
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return results
    End Function

#End Region

End Class
