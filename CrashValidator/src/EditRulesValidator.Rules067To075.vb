' Checks one crash record (CrashesCrash) against nine edit rules, 067 through 075, each in its own
' method that returns a fresh EditRuleValidationResults. Person-level rules walk the MotorVehicle
' and CommercialVehicle arrays and link each motorist from GetMotorists to a vehicle by comparing
' MotorVehicleUnitNumberOfPerson with the vehicle's unit number. The remaining rules test
' crash-level facts such as the narrative, the coordinates, cyclist and bicycle counts, person
' types, and the report revision status. A ValidationRule of type Acceptance routes each finding
' to ErrorText and CountOfErrors, and any other type routes it to WarningText and CountOfWarnings.
' Any exception is handed to ThrowValidatorException.
Imports System.Xml.XPath
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports CrashValidator.Utilities

Partial Public Class EditRulesValidator

#Region " Private Variables "
#End Region 'Private Variables

#Region "Rules from the original spreadsheet - second batch of rules"

    ''' <summary>
    ''' Flags each motorist whose HelmetUse is recorded with a value other than 1 or 88 when that
    ''' motorist belongs to a vehicle with body type code 1 through 10, 17 or 18. It scans motor
    ''' vehicles first and then commercial vehicles with identical logic, so a person whose unit
    ''' number matches a qualifying vehicle in both arrays is reported once for each match.
    ''' </summary>
    Private Function ApplyValidationRule067(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bApplyRule As Boolean = False
        Dim sObjectErrorID As String = String.Empty
        Dim bError As Boolean = False

        ' Every rule method builds its own result object with empty text, and each finding appends
        ' to it, so a result with no findings has empty ErrorText and WarningText and zero counts.
        Dim rr = New EditRuleValidationResults
        rr.ErrorText = String.Empty
        rr.WarningText = String.Empty

        Try


            ' The same array variable is reused for the commercial vehicle pass below, so the two
            ' loops share mvs and iVehicleBodyType.
            Dim mvs() As typeMotorVehicle = Nothing
            Dim iVehicleBodyType As Integer = -1

            If c.MotorVehicle IsNot Nothing Then
                mvs = c.MotorVehicle
                For Each mv In mvs
                    If mv IsNot Nothing Then
                        ' A vehicle with no body type gets -1, which matches none of the listed
                        ' codes, so such vehicles are skipped by this rule rather than raising an
                        ' error.
                        iVehicleBodyType = IIf(mv.VehicleBodyType.HasValue, mv.VehicleBodyType, -1)
                        ' The list skips codes 11 through 16, so vehicles with those body types
                        ' never trigger this helmet check.
                        If (iVehicleBodyType = 1L Or iVehicleBodyType = 2L Or iVehicleBodyType = 3L Or iVehicleBodyType = 4L Or iVehicleBodyType = 5L Or
                             iVehicleBodyType = 6L Or iVehicleBodyType = 7L Or iVehicleBodyType = 8L Or iVehicleBodyType = 9L Or iVehicleBodyType = 10L Or
                             iVehicleBodyType = 17L Or iVehicleBodyType = 18L) Then
                            Dim iUnitNumber As Integer = -1
                            ' If the unit number is missing, -1 is used, and only a motorist whose
                            ' own unit number is also -1 would match, so a vehicle without a unit
                            ' number normally links to nobody.
                            If mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber IsNot Nothing Then iUnitNumber = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            ' The motorist list is fetched again for each qualifying vehicle, and
                            ' every motorist in it is compared against this one vehicle's unit
                            ' number.
                            Dim mors() As typeMotorist = GetMotorists(c)
                            For Each mor In mors
                                If mor IsNot Nothing Then
                                    ' Motorists are tied to vehicles only through this unit number
                                    ' equality, so a wrong unit number on either side silently
                                    ' drops the person from the check.
                                    If mor.MotorVehicleUnitNumberOfPerson = iUnitNumber Then
                                        ' A missing HelmetUse is never an error here; only a
                                        ' recorded value is tested.
                                        If mor.RestraintSystems.HelmetUse.HasValue Then

                                            ' For example, HelmetUse 3 gives 3 <> 88 and 3 <> 1,
                                            ' so bError is True, while HelmetUse 1 or 88 makes one
                                            ' comparison false and passes.
                                            bError = mor.RestraintSystems.HelmetUse <> 88 And mor.RestraintSystems.HelmetUse <> 1

                                            If bError Then

                                                ' The PersonID goes into the message tag so a reader
                                                ' can tell which person failed when one crash yields
                                                ' several findings for the same rule.
                                                sObjectErrorID = "PersonID " & mor.MotoristPersonalInformation.PersonID
                                                ' The rule's type, not the data, decides severity:
                                                ' Acceptance rules add errors, and any other type
                                                ' adds warnings. Each entry starts with a line
                                                ' break, so the accumulated text begins with vbCrLf.
                                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                    rr.ErrorText &= vbCrLf & "* " & "Error" & " (Rule " & r.SourceRuleID & " | " & sObjectErrorID & "): " & r.RuleSummary
                                                    rr.CountOfErrors += 1
                                                Else
                                                    rr.WarningText &= vbCrLf & "* " & "Warning" & " (Rule " & r.SourceRuleID & " | " & sObjectErrorID & "): " & r.RuleSummary
                                                    rr.CountOfWarnings += 1
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            Next mor

                        End If

                    End If

                Next mv
            End If


            ' Commercial vehicles go through the same body type, unit number and helmet tests, so
            ' a change to the motor vehicle loop above has to be made here as well.
            If c.CommercialVehicle IsNot Nothing Then
                mvs = c.CommercialVehicle
                For Each mv In mvs
                    If mv IsNot Nothing Then
                        iVehicleBodyType = IIf(mv.VehicleBodyType.HasValue, mv.VehicleBodyType, -1)
                        If (iVehicleBodyType = 1L Or iVehicleBodyType = 2L Or iVehicleBodyType = 3L Or iVehicleBodyType = 4L Or iVehicleBodyType = 5L Or
                             iVehicleBodyType = 6L Or iVehicleBodyType = 7L Or iVehicleBodyType = 8L Or iVehicleBodyType = 9L Or iVehicleBodyType = 10L Or
                             iVehicleBodyType = 17L Or iVehicleBodyType = 18L) Then
                            Dim iUnitNumber As Integer = -1
                            If mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber IsNot Nothing Then iUnitNumber = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            Dim mors() As typeMotorist = GetMotorists(c)
                            For Each mor In mors
                                If mor IsNot Nothing Then
                                    If mor.MotorVehicleUnitNumberOfPerson = iUnitNumber Then
                                        If mor.RestraintSystems.HelmetUse.HasValue Then

                                            bError = mor.RestraintSystems.HelmetUse <> 88 And mor.RestraintSystems.HelmetUse <> 1

                                            If bError Then

                                                sObjectErrorID = "PersonID " & mor.MotoristPersonalInformation.PersonID
                                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                    rr.ErrorText &= vbCrLf & "* " & "Error" & " (Rule " & r.SourceRuleID & " | " & sObjectErrorID & "): " & r.RuleSummary
                                                    rr.CountOfErrors += 1
                                                Else
                                                    rr.WarningText &= vbCrLf & "* " & "Warning" & " (Rule " & r.SourceRuleID & " | " & sObjectErrorID & "): " & r.RuleSummary
                                                    rr.CountOfWarnings += 1
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            Next mor

                        End If

                    End If

                Next mv
            End If


        Catch ex As Exception
            ' Any failure, such as a null nested object in the record, is passed to
            ' ThrowValidatorException. If that call returns, the partly filled rr is still
            ' returned below.
            ThrowValidatorException(ex)
        End Try

        Return rr

    End Function

    ''' <summary>
    ''' Flags each motorist tied by unit number to a vehicle with body type code 11, 12, 14, 15 or
    ''' 16 whose EjectionStatus is anything other than NotApplicable or NotEjected. Motor vehicles
    ''' are checked first and then commercial vehicles, one finding per matching person and vehicle
    ''' pair.
    ''' </summary>
    Private Function ApplyValidationRule068(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bApplyRule As Boolean = False
        Dim sObjectErrorID As String = String.Empty
        Dim bError As Boolean = False

        Dim rr = New EditRuleValidationResults
        rr.ErrorText = String.Empty
        rr.WarningText = String.Empty

        Try

            Dim mvs() As typeMotorVehicle = Nothing
            Dim iVehicleBodyType As Integer = -1

            If c.MotorVehicle IsNot Nothing Then
                mvs = c.MotorVehicle
                For Each mv In mvs
                    If mv IsNot Nothing Then
                        iVehicleBodyType = IIf(mv.VehicleBodyType.HasValue, mv.VehicleBodyType, -1)
                        ' Code 13 is not in this list, and a vehicle without a body type (-1) is
                        ' skipped.
                        If (iVehicleBodyType = 11L Or iVehicleBodyType = 12L Or iVehicleBodyType = 14L Or iVehicleBodyType = 15L Or iVehicleBodyType = 16L) Then
                            Dim iUnitNumber As Integer = -1
                            If mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber IsNot Nothing Then iUnitNumber = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            Dim mors() As typeMotorist = GetMotorists(c)
                            For Each mor In mors
                                If mor IsNot Nothing Then
                                    If mor.MotorVehicleUnitNumberOfPerson = iUnitNumber Then
                                        ' Unlike rule 067, there is no HasValue guard, and the
                                        ' status is compared directly against two enum members.
                                        ' For example, a status of NotEjected passes, while any
                                        ' other member not listed sets bError.
                                        bError = mor.EjectionStatus <> typeMotoristEjectionStatus.NotApplicable And mor.EjectionStatus <> typeMotoristEjectionStatus.NotEjected

                                        If bError Then

                                            sObjectErrorID = "PersonID " & mor.MotoristPersonalInformation.PersonID
                                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                rr.ErrorText &= vbCrLf & "* " & "Error" & " (Rule " & r.SourceRuleID & " | " & sObjectErrorID & "): " & r.RuleSummary
                                                rr.CountOfErrors += 1
                                            Else
                                                rr.WarningText &= vbCrLf & "* " & "Warning" & " (Rule " & r.SourceRuleID & " | " & sObjectErrorID & "): " & r.RuleSummary
                                                rr.CountOfWarnings += 1
                                            End If
                                        End If
                                    End If
                                End If
                            Next mor

                        End If

                    End If

                Next mv
            End If


            ' This pass repeats the ejection check for commercial vehicles using the same code
            ' list and unit number matching.
            If c.CommercialVehicle IsNot Nothing Then
                mvs = c.CommercialVehicle
                For Each mv In mvs
                    If mv IsNot Nothing Then
                        iVehicleBodyType = IIf(mv.VehicleBodyType.HasValue, mv.VehicleBodyType, -1)
                        If (iVehicleBodyType = 11L Or iVehicleBodyType = 12L Or iVehicleBodyType = 14L Or iVehicleBodyType = 15L Or iVehicleBodyType = 16L) Then
                            Dim iUnitNumber As Integer = -1
                            If mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber IsNot Nothing Then iUnitNumber = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            Dim mors() As typeMotorist = GetMotorists(c)
                            For Each mor In mors
                                If mor IsNot Nothing Then
                                    If mor.MotorVehicleUnitNumberOfPerson = iUnitNumber Then
                                        bError = mor.EjectionStatus <> typeMotoristEjectionStatus.NotApplicable And mor.EjectionStatus <> typeMotoristEjectionStatus.NotEjected

                                        If bError Then

                                            sObjectErrorID = "PersonID " & mor.MotoristPersonalInformation.PersonID
                                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                rr.ErrorText &= vbCrLf & "* " & "Error" & " (Rule " & r.SourceRuleID & " | " & sObjectErrorID & "): " & r.RuleSummary
                                                rr.CountOfErrors += 1
                                            Else
                                                rr.WarningText &= vbCrLf & "* " & "Warning" & " (Rule " & r.SourceRuleID & " | " & sObjectErrorID & "): " & r.RuleSummary
                                                rr.CountOfWarnings += 1
                                            End If
                                        End If
                                    End If
                                End If
                            Next mor

                        End If

                    End If

                Next mv
            End If


        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return rr

    End Function

    ''' <summary>
    ''' Works from the person side. For each motorist whose RestraintSystem is 88 and whose
    ''' HelmetUse is recorded with a value other than 88, it finds the vehicles with the same unit
    ''' number and reports the person once for each such vehicle whose body type is outside 11
    ''' through 16 and 97.
    ''' </summary>
    Private Function ApplyValidationRule069(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bApplyRule As Boolean = False
        Dim sObjectErrorID As String = String.Empty
        Dim bError As Boolean = False

        Dim rr = New EditRuleValidationResults
        rr.ErrorText = String.Empty
        rr.WarningText = String.Empty

        Try

            Dim mors() As typeMotorist = GetMotorists(c)
            For Each mor In mors
                ' Motorists with a PersonID of 88, with no personal information, with no restraint
                ' data, or with no RestraintSystem value are passed over entirely.
                If mor.MotoristPersonalInformation IsNot Nothing AndAlso
                    mor.MotoristPersonalInformation.PersonID <> 88 _
                    AndAlso mor.RestraintSystems IsNot Nothing AndAlso
                    mor.RestraintSystems.RestraintSystem.HasValue Then
                    ' Example: RestraintSystem 88 and HelmetUse 2 give True, so the vehicle lookup
                    ' runs, while HelmetUse 88 or a missing HelmetUse gives False and the person
                    ' is not checked.
                    bApplyRule = mor.RestraintSystems.RestraintSystem = 88 AndAlso mor.RestraintSystems.HelmetUse.HasValue AndAlso
                                 mor.RestraintSystems.HelmetUse <> 88
                    If bApplyRule Then

                        Dim mvs() As typeMotorVehicle
                        If c.MotorVehicle IsNot Nothing Then
                            mvs = c.MotorVehicle
                            For Each mv In mvs
                                If mv IsNot Nothing Then
                                    ' Here the vehicle's unit number is read directly, without the
                                    ' -1 default used in rules 067 and 068.
                                    Dim iUnitNumber As Integer = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                                    If iUnitNumber = mor.MotorVehicleUnitNumberOfPerson Then
                                        Dim iVehicleBodyType As Integer = IIf(mv.VehicleBodyType.HasValue, mv.VehicleBodyType, -1)
                                        ' Only the listed codes exempt the person, so a vehicle
                                        ' with no body type (-1) fails this test and produces a
                                        ' finding.
                                        If Not (iVehicleBodyType = 11L) _
                                            And Not (iVehicleBodyType = 12L) _
                                            And Not (iVehicleBodyType = 13L) _
                                            And Not (iVehicleBodyType = 14L) _
                                            And Not (iVehicleBodyType = 15L) _
                                            And Not (iVehicleBodyType = 16L) _
                                            And Not (iVehicleBodyType = 97L) Then

                                            sObjectErrorID = "PersonID " & mor.MotoristPersonalInformation.PersonID
                                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                rr.ErrorText &= vbCrLf & "* " & "Error" & " (Rule " & r.SourceRuleID & " | " & sObjectErrorID & "): " & r.RuleSummary
                                                rr.CountOfErrors += 1
                                            Else
                                                rr.WarningText &= vbCrLf & "* " & "Warning" & " (Rule " & r.SourceRuleID & " | " & sObjectErrorID & "): " & r.RuleSummary
                                                rr.CountOfWarnings += 1
                                            End If
                                        End If
                                    End If

                                End If

                            Next mv

                        End If

                        ' Now process commercial vehicles
                        If c.CommercialVehicle IsNot Nothing Then
                            ' Commercial vehicles are searched for the same person with the same
                            ' exemption list, so a match in both arrays gives two findings.
                            mvs = c.CommercialVehicle
                            For Each mv In mvs
                                If mv IsNot Nothing Then
                                    Dim iUnitNumber As Integer = mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                                    If iUnitNumber = mor.MotorVehicleUnitNumberOfPerson Then
                                        Dim iVehicleBodyType As Integer = IIf(mv.VehicleBodyType.HasValue, mv.VehicleBodyType, -1)
                                        If Not (iVehicleBodyType = 11L) _
                                           And Not (iVehicleBodyType = 12L) _
                                           And Not (iVehicleBodyType = 13L) _
                                           And Not (iVehicleBodyType = 14L) _
                                           And Not (iVehicleBodyType = 15L) _
                                           And Not (iVehicleBodyType = 16L) _
                                           And Not (iVehicleBodyType = 97L) Then

                                            sObjectErrorID = "PersonID " & mor.MotoristPersonalInformation.PersonID
                                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                                rr.ErrorText &= vbCrLf & "* " & "Error" & " (Rule " & r.SourceRuleID & " | " & sObjectErrorID & "): " & r.RuleSummary
                                                rr.CountOfErrors += 1
                                            Else
                                                rr.WarningText &= vbCrLf & "* " & "Warning" & " (Rule " & r.SourceRuleID & " | " & sObjectErrorID & "): " & r.RuleSummary
                                                rr.CountOfWarnings += 1
                                            End If
                                        End If
                                    End If

                                End If

                            Next mv

                        End If

                    End If
                End If
            Next mor

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return rr

    End Function

    ''' <summary>
    ''' Requires that the first crash narrative entry exists and has at least 10 characters, with
    ''' one crash-level finding otherwise.
    ''' </summary>
    Private Function ApplyValidationRule070(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bApplyRule As Boolean = False
        Dim sObjectErrorID As String = String.Empty
        Dim bError As Boolean = False

        Dim rr = New EditRuleValidationResults
        rr.ErrorText = String.Empty
        rr.WarningText = String.Empty

        Try

            If c.CaseSummary.CrashSummary.Narrative.First() Is Nothing Then
                bError = True
            Else
                ' The length is taken from ToString of the first entry. For example, "Rear end" (8
                ' characters) fails, and a text of exactly 10 characters passes.
                bError = c.CaseSummary.CrashSummary.Narrative.First.ToString.Length < 10
            End If

            If bError Then
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    ' Crash-level rules add no object ID to the tag, only the rule's SourceRuleID.
                    rr.ErrorText &= vbCrLf & "* " & "Error" & " (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    rr.CountOfErrors += 1
                Else
                    rr.WarningText &= vbCrLf & "* " & "Warning" & " (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    rr.CountOfWarnings += 1
                End If
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return rr

    End Function

    ''' <summary>
    ''' Requires a geospatial referencing block with both Latitude and Longitude present. The values
    ''' themselves are not range-checked.
    ''' </summary>
    Private Function ApplyValidationRule071(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bApplyRule As Boolean = False
        Dim sObjectErrorID As String = String.Empty
        Dim bError As Boolean = False

        Dim rr = New EditRuleValidationResults
        rr.ErrorText = String.Empty
        rr.WarningText = String.Empty

        Try

            ' The ElseIf chain stops at the first missing piece, so a crash lacking both
            ' coordinates still gives a single finding.
            If c.CaseSummary.CrashSummary.CrashLocation.GeospacialReferencingSystem Is Nothing Then
                bError = True
            ElseIf Not (c.CaseSummary.CrashSummary.CrashLocation.GeospacialReferencingSystem.Latitude.HasValue) Then
                bError = True
            ElseIf Not (c.CaseSummary.CrashSummary.CrashLocation.GeospacialReferencingSystem.Longitude.HasValue) Then
                bError = True
            End If

            If bError Then
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    rr.ErrorText &= vbCrLf & "* " & "Error" & " (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    rr.CountOfErrors += 1
                Else
                    rr.WarningText &= vbCrLf & "* " & "Warning" & " (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    rr.CountOfWarnings += 1
                End If
            End If


        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return rr

    End Function

    ''' <summary>
    ''' Reports a crash that lists at least one bicycle but has no nonmotorist of person type
    ''' Bicyclist or OtherCyclist. The two counts are not compared against each other beyond that.
    ''' </summary>
    Private Function ApplyValidationRule072(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim iCount1 As Integer = 0
        Dim iCount2 As Integer = 0
        Dim bError As Boolean = False

        Dim rr = New EditRuleValidationResults
        rr.ErrorText = String.Empty
        rr.WarningText = String.Empty

        Try

            If c.Nonmotorist IsNot Nothing Then
                For Each nmotor In c.Nonmotorist
                    If nmotor IsNot Nothing Then
                        If nmotor.NonmotoristPersonalInformation IsNot Nothing Then
                            ' Only these two person types count toward iCount1; nonmotorists
                            ' without personal information are ignored.
                            If nmotor.NonmotoristPersonalInformation.PersonType = typePersonPersonType.Bicyclist Or nmotor.NonmotoristPersonalInformation.PersonType = typePersonPersonType.OtherCyclist Then
                                iCount1 += 1
                            End If
                        End If
                    End If
                Next nmotor
            End If
            If c.Bicycle IsNot Nothing Then
                For Each veh In c.Bicycle
                    ' Null entries in the bicycle array are not counted.
                    If veh IsNot Nothing Then iCount2 += 1
                Next veh
            End If


            ' Example: two bicycles and no cyclists gives iCount2 = 2 and iCount1 = 0, so there is
            ' an error; one bicycle with three cyclists, or no bicycles at all, gives none.
            If iCount2 > 0 And iCount1 = 0 Then bError = True

            If bError Then
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    rr.ErrorText &= vbCrLf & "* " & "Error" & " (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    rr.CountOfErrors += 1
                Else
                    rr.WarningText &= vbCrLf & "* " & "Warning" & " (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    rr.CountOfWarnings += 1
                End If
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return rr

    End Function

    ''' <summary>
    ''' Reports the crash once if any driver entry with personal information has a person type other
    ''' than Driver.
    ''' </summary>
    Private Function ApplyValidationRule073(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bError As Boolean = False

        Dim rr = New EditRuleValidationResults
        rr.ErrorText = String.Empty
        rr.WarningText = String.Empty

        Try

            If c.Driver IsNot Nothing Then
                For Each driver In c.Driver
                    If driver IsNot Nothing Then
                        If driver.MotoristPersonalInformation IsNot Nothing Then
                            If driver.MotoristPersonalInformation.PersonType <> typePersonPersonType.Driver Then
                                bError = True
                                ' The loop stops at the first mismatch, so the result holds at
                                ' most one finding no matter how many drivers are mistyped.
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If

            If bError Then
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    rr.ErrorText &= vbCrLf & "* " & "Error" & " (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    rr.CountOfErrors += 1
                Else
                    rr.WarningText &= vbCrLf & "* " & "Warning" & " (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    rr.CountOfWarnings += 1
                End If
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return rr

    End Function

    ''' <summary>
    ''' Reports the crash once if any passenger or bus passenger, other than those with a PersonID
    ''' of 88, has a person type other than Passenger or OccupantOfMotorVehicleNotInOperation.
    ''' </summary>
    Private Function ApplyValidationRule074(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bError As Boolean = False

        Dim rr = New EditRuleValidationResults
        rr.ErrorText = String.Empty
        rr.WarningText = String.Empty

        Try

            If c.Passenger IsNot Nothing Then
                For Each passenger In c.Passenger
                    ' Null entries and entries without personal information are skipped, and the
                    ' first offending passenger ends the scan.
                    If passenger IsNot Nothing AndAlso
                       passenger.MotoristPersonalInformation IsNot Nothing AndAlso
                       passenger.MotoristPersonalInformation.PersonID <> 88 _
                       AndAlso passenger.MotoristPersonalInformation.PersonType <> typePersonPersonType.Passenger _
                       AndAlso passenger.MotoristPersonalInformation.PersonType <> typePersonPersonType.OccupantOfMotorVehicleNotInOperation Then
                        bError = True
                        Exit For
                    End If
                Next
            End If
            ' Bus passengers are scanned only when the ordinary passengers all passed, which keeps
            ' the total to a single finding.
            If Not bError Then
                If c.BusPassenger IsNot Nothing Then
                    For Each busPassenger In c.BusPassenger
                        If busPassenger IsNot Nothing AndAlso
                           busPassenger.MotoristPersonalInformation IsNot Nothing AndAlso
                           busPassenger.MotoristPersonalInformation.PersonID <> 88 _
                           AndAlso busPassenger.MotoristPersonalInformation.PersonType <> typePersonPersonType.Passenger _
                           AndAlso busPassenger.MotoristPersonalInformation.PersonType <> typePersonPersonType.OccupantOfMotorVehicleNotInOperation Then
                            bError = True
                            Exit For
                        End If
                    Next
                End If
            End If

            If bError Then
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    rr.ErrorText &= vbCrLf & "* " & "Error" & " (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    rr.CountOfErrors += 1
                Else
                    rr.WarningText &= vbCrLf & "* " & "Warning" & " (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    rr.CountOfWarnings += 1
                End If
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return rr

    End Function

    ''' <summary>
    ''' Flags a record when the class-level _iCrashID is zero and the report revision status is set
    ''' to true. With any non-zero _iCrashID, the rule never fires.
    ''' </summary>
    Private Function ApplyValidationRule075(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim bError As Boolean = False

        Dim rr = New EditRuleValidationResults
        rr.ErrorText = String.Empty
        rr.WarningText = String.Empty

        Try

            ' _iCrashID is state shared across the partial class, so it has to be set before this
            ' rule runs for the result to reflect the current crash.
            If _iCrashID = 0 Then
                ' A missing revision status counts the same as false and gives no finding.
                If c.CaseSummary.LawEnforcementSummary.ReportRevisionStatus.HasValue AndAlso
                    c.CaseSummary.LawEnforcementSummary.ReportRevisionStatus Then
                    bError = True
                End If
            End If
            If bError Then
                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                    rr.ErrorText &= vbCrLf & "* " & "Error" & " (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    rr.CountOfErrors += 1
                Else
                    rr.WarningText &= vbCrLf & "* " & "Warning" & " (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                    rr.CountOfWarnings += 1
                End If
            End If


        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return rr

    End Function

#End Region

End Class
