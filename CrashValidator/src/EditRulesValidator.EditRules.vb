' Checks the motor vehicles, commercial vehicles and bicycles of one crash record for missing
' values, with one private function per edit rule that returns an EditRuleValidationResults
' holding message text and counts. Each check walks the three vehicle collections in the same
' order, skipping collections and entries that are Nothing. For each vehicle whose target nullable
' field has no value, it appends one line to ErrorText or WarningText, depending on whether the
' rule is an Acceptance rule. The ValidationRule supplies the rule ID and summary for every
' message, and the crash is only read. Exceptions raised inside a check are passed to
' ThrowValidatorException before the result object is returned.
Imports System.Xml.Serialization

Partial Public Class EditRulesValidator

#Region "Validation Rules"

    ''' <summary>
    ''' Takes the same crash and rule parameters as the other rule functions and returns a result
    ''' object built the same way, so a caller can treat all rule functions alike.
    ''' </summary>
    Private Function ApplyValidationRule132(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' A fresh result object is created for each call, so messages and counts from one rule
        ' never carry over into another rule's result.
        Dim vr As New EditRuleValidationResults
        vr.ErrorText = String.Empty
        vr.WarningText = String.Empty

        Try

            '** Each rule will be exactly one of the following types of validations:  1-field level issues or 2-crash level issues (incl. all vehicles/drivers/occupants)
            '** Rule types 1 and 2 are of type ValidationRule.RuleAppliesTo.Field or ValidationRule.RuleAppliesTo.Crash, respectively.  
            '** Within each type, the validation may be a "Constant Value Comparison" or a "Value to Value Comparison"



        Catch ex As Exception
            ' Any exception raised inside the Try block is handed to ThrowValidatorException; what
            ' happens next depends on that method, and control only reaches the Return if it does
            ' not throw.
            ThrowValidatorException(ex)
        End Try

        ' The result holds whatever text and counts were gathered before returning; with nothing
        ' flagged, both texts stay String.Empty.
        Return vr

    End Function
    ''' <summary>
    ''' Flags every vehicle of any kind whose VehicleAction has no value. A vehicle is flagged once
    ''' at most, so the count added equals the number of flagged vehicles.
    ''' </summary>
    Private Function ApplyValidationRule133(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' ErrorText and WarningText start as String.Empty so the += concatenations below extend a
        ' known empty string rather than Nothing.
        Dim vr As New EditRuleValidationResults
        vr.ErrorText = String.Empty
        vr.WarningText = String.Empty

        Try

            '** Each rule will be exactly one of the following types of validations:  1-field level issues or 2-crash level issues (incl. all vehicles/drivers/occupants)
            '** Rule types 1 and 2 are of type ValidationRule.RuleAppliesTo.Field or ValidationRule.RuleAppliesTo.Crash, respectively.  
            '** Within each type, the validation may be a "Constant Value Comparison" or a "Value to Value Comparison"

            '** Rules within this rule are straight-forward constant value comparisons.
            '** There are no value to value comparisons.
            If c.MotorVehicle IsNot Nothing Then

                ' Motor vehicles are checked first, then commercial vehicles, then bicycles, so
                ' messages appear in that order in the text.
                For Each mv As typeMotorVehicle In c.MotorVehicle

                    ' Entries that are Nothing, or whose VehicleInformation is Nothing, are
                    ' skipped rather than flagged. AndAlso short-circuits, so VehicleAction is
                    ' only read once both objects exist.
                    If mv IsNot Nothing AndAlso mv.VehicleInformation IsNot Nothing AndAlso
                        Not mv.VehicleInformation.VehicleAction.HasValue Then

                        ' The unit number is read from the vehicle being reported, so each message
                        ' names the vehicle that failed the check. For example, UnitNumber 2 gives
                        ' "VehicleID 2".
                        Dim vehicleRef As String = "VehicleID " + mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        ' Only Acceptance rules produce errors; any other RuleType value falls to
                        ' the Else branch and produces a warning for the same condition.
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            ' Each message begins with vbCrLf, so the finished text starts with a
                            ' line break and holds one line per flagged vehicle. With SourceRuleID
                            ' 133, unit 2 and an Acceptance rule, the text gains "* Error (Rule
                            ' 133 | VehicleID 2): " followed by the rule summary.
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            ' The count rises by one per flagged vehicle. For example, two motor
                            ' vehicles and one bicycle without VehicleAction give CountOfErrors 3
                            ' for an Acceptance rule.
                            vr.CountOfErrors += 1
                        Else
                            ' Warnings use the same layout as errors, with "Warning" in place of
                            ' "Error", and go to WarningText so the two lists stay apart.
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            ' Commercial vehicles share the typeMotorVehicle shape with motor vehicles, so the
            ' same VehicleInformation path and null guards apply.
            If c.CommercialVehicle IsNot Nothing Then

                ' A crash may hold vehicles in both MotorVehicle and CommercialVehicle; each
                ' collection is walked on its own, and a vehicle present in both would be reported
                ' twice.
                For Each cv As typeMotorVehicle In c.CommercialVehicle

                    ' As with motor vehicles, a missing VehicleInformation means the entry is
                    ' skipped, not reported as lacking VehicleAction.
                    If cv IsNot Nothing AndAlso cv.VehicleInformation IsNot Nothing AndAlso
                        Not cv.VehicleInformation.VehicleAction.HasValue Then

                        ' The message layout matches the motor vehicle branch, so a reader of the
                        ' text cannot tell which collection a flagged vehicle came from.
                        Dim vehicleRef As String = "VehicleID " + cv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            ' Bicycles are typeVehicle, which carries the fields directly rather than under
            ' VehicleInformation, so the checks below read them one level higher.
            If c.Bicycle IsNot Nothing Then

                ' Each bicycle entry is tested on its own; a Nothing collection skips this whole
                ' block.
                For Each bc As typeVehicle In c.Bicycle

                    ' Only a Nothing entry is skipped here, since there is no VehicleInformation
                    ' wrapper to guard.
                    If bc IsNot Nothing AndAlso Not bc.VehicleAction.HasValue Then

                        ' The bicycle's own VehicleUnitTypeAndNumber supplies the unit number used
                        ' in the message.
                        Dim vehicleRef As String = "VehicleID " + bc.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

        Catch ex As Exception
            ' Exceptions from any of the three loops end the checks at that point; messages
            ' already appended remain in vr.
            ThrowValidatorException(ex)
        End Try

        ' The same result object gathers messages from all three collections, so the caller
        ' receives one combined result for this rule.
        Return vr

    End Function
    ''' <summary>
    ''' Flags each vehicle whose damage record is missing or whose InitialContactPoint has no value.
    ''' A missing damage record counts the same as an empty contact point.
    ''' </summary>
    Private Function ApplyValidationRule134(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        ' Each call starts from an empty result, so running the rule twice on the same crash gives
        ' the same output, not doubled text.
        Dim vr As New EditRuleValidationResults
        vr.ErrorText = String.Empty
        vr.WarningText = String.Empty

        Try

            '** Each rule will be exactly one of the following types of validations:  1-field level issues or 2-crash level issues (incl. all vehicles/drivers/occupants)
            '** Rule types 1 and 2 are of type ValidationRule.RuleAppliesTo.Field or ValidationRule.RuleAppliesTo.Crash, respectively.  
            '** Within each type, the validation may be a "Constant Value Comparison" or a "Value to Value Comparison"

            '** Rules within this rule are straight-forward constant value comparisons.
            '** There are no value to value comparisons.
            If c.MotorVehicle IsNot Nothing Then

                ' Motor vehicles are walked first; the OrElse chain in the test below decides
                ' which of them are flagged.
                For Each mv As typeMotorVehicle In c.MotorVehicle

                    ' OrElse short-circuits, so InitialContactPoint is read only when
                    ' VehicleDamage exists. A vehicle with VehicleDamage Nothing is flagged
                    ' without reaching that property.
                    If mv IsNot Nothing AndAlso mv.VehicleInformation IsNot Nothing AndAlso
                        (mv.VehicleInformation.VehicleDamage Is Nothing OrElse
                         Not mv.VehicleInformation.VehicleDamage.InitialContactPoint.HasValue) Then

                        ' The reported ID comes from VehicleInformation, the same object the
                        ' damage check went through.
                        Dim vehicleRef As String = "VehicleID " + mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        ' The rule's type, not the data, chooses between the error and warning
                        ' lists. The same missing contact point is an error under an Acceptance
                        ' rule and a warning otherwise.
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            ' Commercial vehicles get the identical damage test, read through VehicleInformation.
            If c.CommercialVehicle IsNot Nothing Then

                ' Each commercial vehicle is tested independently; one flagged vehicle does not
                ' stop the loop.
                For Each cv As typeMotorVehicle In c.CommercialVehicle

                    ' As for motor vehicles, VehicleDamage Is Nothing is tested before
                    ' InitialContactPoint, so a missing damage record is reported rather than
                    ' dereferenced.
                    If cv IsNot Nothing AndAlso cv.VehicleInformation IsNot Nothing AndAlso
                        (cv.VehicleInformation.VehicleDamage Is Nothing OrElse
                         Not cv.VehicleInformation.VehicleDamage.InitialContactPoint.HasValue) Then

                        Dim vehicleRef As String = "VehicleID " + cv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            ' Bicycles carry VehicleDamage directly on typeVehicle, so no VehicleInformation step
            ' is needed.
            If c.Bicycle IsNot Nothing Then

                ' Bicycle entries that are Nothing fall through the AndAlso test below and produce
                ' no message.
                For Each bc As typeVehicle In c.Bicycle

                    ' A bicycle is flagged when it has no VehicleDamage at all or when its
                    ' InitialContactPoint has no value.
                    If bc IsNot Nothing AndAlso
                       (bc.VehicleDamage Is Nothing OrElse
                        Not bc.VehicleDamage.InitialContactPoint.HasValue) Then

                        ' Bicycle messages use the same "VehicleID" label as motor vehicles,
                        ' followed by the bicycle's unit number.
                        Dim vehicleRef As String = "VehicleID " + bc.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If


        Catch ex As Exception
            ' Exceptions from any part of the damage checks are routed through
            ' ThrowValidatorException, like every other rule here.
            ThrowValidatorException(ex)
        End Try

        ' The result holds every vehicle missing a contact point, across all three collections, in
        ' collection order.
        Return vr

    End Function
    ''' <summary>
    ''' Flags each vehicle with no usable first damaged area. Only element 0 of DamagedAreas is
    ''' examined, so later entries never affect the outcome.
    ''' </summary>
    Private Function ApplyValidationRule135(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim vr As New EditRuleValidationResults
        vr.ErrorText = String.Empty
        vr.WarningText = String.Empty

        Try

            '** Each rule will be exactly one of the following types of validations:  1-field level issues or 2-crash level issues (incl. all vehicles/drivers/occupants)
            '** Rule types 1 and 2 are of type ValidationRule.RuleAppliesTo.Field or ValidationRule.RuleAppliesTo.Crash, respectively.  
            '** Within each type, the validation may be a "Constant Value Comparison" or a "Value to Value Comparison"

            '** Rules within this rule are straight-forward constant value comparisons.
            '** There are no value to value comparisons.
            If c.MotorVehicle IsNot Nothing Then

                ' Motor vehicles are examined first; the chained test below covers each way the
                ' damaged-area list can be absent.
                For Each mv As typeMotorVehicle In c.MotorVehicle

                    ' The four OrElse tests run left to right and stop at the first true one: no
                    ' damage record, no DamagedAreas array, an empty array, or a first element
                    ' without a value. Testing Length = 0 before reading DamagedAreas(0) prevents
                    ' an index-out-of-range exception. For example, {Nothing, 5} is flagged but
                    ' {5, Nothing} is not.
                    If mv IsNot Nothing AndAlso mv.VehicleInformation IsNot Nothing AndAlso
                      (mv.VehicleInformation.VehicleDamage Is Nothing OrElse mv.VehicleInformation.VehicleDamage.DamagedAreas Is Nothing OrElse mv.VehicleInformation.VehicleDamage.DamagedAreas.Length = 0 OrElse
                       Not mv.VehicleInformation.VehicleDamage.DamagedAreas(0).HasValue) Then

                        ' One message is added per flagged vehicle, however many damaged-area
                        ' entries it has.
                        Dim vehicleRef As String = "VehicleID " + mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            If c.CommercialVehicle IsNot Nothing Then

                ' Commercial vehicles use the same four-step test on
                ' VehicleInformation.VehicleDamage.
                For Each cv As typeMotorVehicle In c.CommercialVehicle

                    ' The order of the OrElse tests matters: each later test dereferences what the
                    ' earlier ones showed exists.
                    If cv IsNot Nothing AndAlso cv.VehicleInformation IsNot Nothing AndAlso
                        (cv.VehicleInformation.VehicleDamage Is Nothing OrElse cv.VehicleInformation.VehicleDamage.DamagedAreas Is Nothing OrElse cv.VehicleInformation.VehicleDamage.DamagedAreas.Length = 0 OrElse
                         Not cv.VehicleInformation.VehicleDamage.DamagedAreas(0).HasValue) Then

                        Dim vehicleRef As String = "VehicleID " + cv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            If c.Bicycle IsNot Nothing Then

                ' Bicycles run the same damaged-area test, reading VehicleDamage straight off
                ' typeVehicle.
                For Each bc As typeVehicle In c.Bicycle

                    ' For a bicycle, a Nothing VehicleDamage, a Nothing or zero-length
                    ' DamagedAreas, or an empty first element each lead to a message. A bicycle
                    ' with a value in DamagedAreas(0) passes.
                    If bc IsNot Nothing AndAlso
                      (bc.VehicleDamage Is Nothing OrElse bc.VehicleDamage.DamagedAreas Is Nothing OrElse bc.VehicleDamage.DamagedAreas.Length = 0 OrElse
                       Not bc.VehicleDamage.DamagedAreas(0).HasValue) Then

                        Dim vehicleRef As String = "VehicleID " + bc.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If


        Catch ex As Exception
            ' An exception thrown part way through leaves the messages gathered so far in vr
            ' before ThrowValidatorException is called.
            ThrowValidatorException(ex)
        End Try

        ' The counts match the number of message lines appended to the matching text during this
        ' call.
        Return vr

    End Function
    ''' <summary>
    ''' Flags each vehicle whose damage record is missing or whose ExtentOfVehicleDamage has no
    ''' value, following the same pattern as the contact-point rule.
    ''' </summary>
    Private Function ApplyValidationRule136(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim vr As New EditRuleValidationResults
        vr.ErrorText = String.Empty
        vr.WarningText = String.Empty

        Try

            '** Each rule will be exactly one of the following types of validations:  1-field level issues or 2-crash level issues (incl. all vehicles/drivers/occupants)
            '** Rule types 1 and 2 are of type ValidationRule.RuleAppliesTo.Field or ValidationRule.RuleAppliesTo.Crash, respectively.  
            '** Within each type, the validation may be a "Constant Value Comparison" or a "Value to Value Comparison"

            '** Rules within this rule are straight-forward constant value comparisons.
            '** There are no value to value comparisons.
            If c.MotorVehicle IsNot Nothing Then

                ' Motor vehicles are checked first, so their messages lead the combined text.
                For Each mv As typeMotorVehicle In c.MotorVehicle

                    ' VehicleDamage Is Nothing is tested first, and OrElse skips the
                    ' ExtentOfVehicleDamage read when the record is missing, so either gap yields
                    ' one message.
                    If mv IsNot Nothing AndAlso mv.VehicleInformation IsNot Nothing AndAlso
                          (mv.VehicleInformation.VehicleDamage Is Nothing OrElse
                           Not mv.VehicleInformation.VehicleDamage.ExtentOfVehicleDamage.HasValue) Then

                        Dim vehicleRef As String = "VehicleID " + mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            If c.CommercialVehicle IsNot Nothing Then

                For Each cv As typeMotorVehicle In c.CommercialVehicle

                    ' Commercial vehicles use the same guard order: entry, VehicleInformation,
                    ' then VehicleDamage before its extent value.
                    If cv IsNot Nothing AndAlso cv.VehicleInformation IsNot Nothing AndAlso
                          (cv.VehicleInformation.VehicleDamage Is Nothing OrElse
                           Not cv.VehicleInformation.VehicleDamage.ExtentOfVehicleDamage.HasValue) Then

                        Dim vehicleRef As String = "VehicleID " + cv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            If c.Bicycle IsNot Nothing Then

                ' Bicycles are walked last, each reporting by its own unit number.
                For Each bc As typeVehicle In c.Bicycle

                    ' A bicycle without VehicleDamage is flagged here, the same as one whose
                    ' damage record lacks an extent value.
                    If bc IsNot Nothing AndAlso
                      (bc.VehicleDamage Is Nothing OrElse
                       Not bc.VehicleDamage.ExtentOfVehicleDamage.HasValue) Then

                        Dim vehicleRef As String = "VehicleID " + bc.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If


        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return vr

    End Function
    ''' <summary>
    ''' Flags each vehicle whose RoadwayAlignment has no value. The value is read through
    ''' RoadwayAlignmentAndGrade with no guard on that object, so only the alignment value itself is
    ''' tested.
    ''' </summary>
    Private Function ApplyValidationRule137(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim vr As New EditRuleValidationResults
        vr.ErrorText = String.Empty
        vr.WarningText = String.Empty

        Try

            '** Each rule will be exactly one of the following types of validations:  1-field level issues or 2-crash level issues (incl. all vehicles/drivers/occupants)
            '** Rule types 1 and 2 are of type ValidationRule.RuleAppliesTo.Field or ValidationRule.RuleAppliesTo.Crash, respectively.  
            '** Within each type, the validation may be a "Constant Value Comparison" or a "Value to Value Comparison"

            '** Rules within this rule are straight-forward constant value comparisons.
            '** There are no value to value comparisons.
            If c.MotorVehicle IsNot Nothing Then

                ' Motor vehicles are walked first; each one is reported at most once.
                For Each mv As typeMotorVehicle In c.MotorVehicle

                    ' Unlike the damage rules, nothing here tests the containing
                    ' RoadwayAlignmentAndGrade object, so an exception from reading it goes to the
                    ' Catch block and on to ThrowValidatorException.
                    If mv IsNot Nothing AndAlso mv.VehicleInformation IsNot Nothing AndAlso
                        Not mv.VehicleInformation.RoadwayAlignmentAndGrade.RoadwayAlignment.HasValue Then

                        Dim vehicleRef As String = "VehicleID " + mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            If c.CommercialVehicle IsNot Nothing Then

                For Each cv As typeMotorVehicle In c.CommercialVehicle

                    ' Commercial vehicles follow the same path through VehicleInformation to the
                    ' alignment value.
                    If cv IsNot Nothing AndAlso cv.VehicleInformation IsNot Nothing AndAlso
                        Not cv.VehicleInformation.RoadwayAlignmentAndGrade.RoadwayAlignment.HasValue Then

                        Dim vehicleRef As String = "VehicleID " + cv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            If c.Bicycle IsNot Nothing Then

                For Each bc As typeVehicle In c.Bicycle

                    ' For bicycles, RoadwayAlignmentAndGrade hangs directly off typeVehicle, and a
                    ' value-less RoadwayAlignment gives one message.
                    If bc IsNot Nothing AndAlso
                        Not bc.RoadwayAlignmentAndGrade.RoadwayAlignment.HasValue Then

                        ' Bicycle messages name the vehicle by its unit number, in the same way as
                        ' the other collections.
                        Dim vehicleRef As String = "VehicleID " + bc.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If


        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        Return vr

    End Function
    ''' <summary>
    ''' Flags each vehicle whose RoadwayGrade has no value. The grade is read through the same
    ''' RoadwayAlignmentAndGrade object as the alignment rule, but only the grade is checked.
    ''' </summary>
    Private Function ApplyValidationRule138(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim vr As New EditRuleValidationResults
        vr.ErrorText = String.Empty
        vr.WarningText = String.Empty

        Try

            '** Each rule will be exactly one of the following types of validations:  1-field level issues or 2-crash level issues (incl. all vehicles/drivers/occupants)
            '** Rule types 1 and 2 are of type ValidationRule.RuleAppliesTo.Field or ValidationRule.RuleAppliesTo.Crash, respectively.  
            '** Within each type, the validation may be a "Constant Value Comparison" or a "Value to Value Comparison"

            '** Rules within this rule are straight-forward constant value comparisons.
            '** There are no value to value comparisons.
            If c.MotorVehicle IsNot Nothing Then

                For Each mv As typeMotorVehicle In c.MotorVehicle

                    ' A vehicle whose alignment is present but whose grade is missing is flagged
                    ' here and not by the alignment rule, and the reverse also holds.
                    If mv IsNot Nothing AndAlso mv.VehicleInformation IsNot Nothing AndAlso
                        Not mv.VehicleInformation.RoadwayAlignmentAndGrade.RoadwayGrade.HasValue Then

                        Dim vehicleRef As String = "VehicleID " + mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            If c.CommercialVehicle IsNot Nothing Then

                For Each cv As typeMotorVehicle In c.CommercialVehicle

                    ' Commercial vehicles apply the same grade test through VehicleInformation.
                    If cv IsNot Nothing AndAlso cv.VehicleInformation IsNot Nothing AndAlso
                        Not cv.VehicleInformation.RoadwayAlignmentAndGrade.RoadwayGrade.HasValue Then

                        Dim vehicleRef As String = "VehicleID " + cv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            If c.Bicycle IsNot Nothing Then

                For Each bc As typeVehicle In c.Bicycle

                    ' Bicycles read RoadwayGrade from their own RoadwayAlignmentAndGrade, with no
                    ' wrapper object in between.
                    If bc IsNot Nothing AndAlso
                        Not bc.RoadwayAlignmentAndGrade.RoadwayGrade.HasValue Then

                        Dim vehicleRef As String = "VehicleID " + bc.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

        Catch ex As Exception
            ' Failures anywhere in the three loops go to ThrowValidatorException, as in the
            ' sibling rules.
            ThrowValidatorException(ex)
        End Try

        Return vr

    End Function
    ''' <summary>
    ''' Flags each vehicle whose TrafficControlDevice has no DeviceType value. The device object is
    ''' reached directly, and only its DeviceType is tested.
    ''' </summary>
    Private Function ApplyValidationRule139(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim vr As New EditRuleValidationResults
        vr.ErrorText = String.Empty
        vr.WarningText = String.Empty

        Try

            '** Each rule will be exactly one of the following types of validations:  1-field level issues or 2-crash level issues (incl. all vehicles/drivers/occupants)
            '** Rule types 1 and 2 are of type ValidationRule.RuleAppliesTo.Field or ValidationRule.RuleAppliesTo.Crash, respectively.  
            '** Within each type, the validation may be a "Constant Value Comparison" or a "Value to Value Comparison"

            '** Rules within this rule are straight-forward constant value comparisons.
            '** There are no value to value comparisons.
            If c.MotorVehicle IsNot Nothing Then

                For Each mv As typeMotorVehicle In c.MotorVehicle

                    ' After the entry and VehicleInformation guards, a DeviceType without a value
                    ' causes a message; DeviceStatus plays no part in this rule.
                    If mv IsNot Nothing AndAlso mv.VehicleInformation IsNot Nothing AndAlso
                        Not mv.VehicleInformation.TrafficControlDevice.DeviceType.HasValue Then

                        Dim vehicleRef As String = "VehicleID " + mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            If c.CommercialVehicle IsNot Nothing Then

                For Each cv As typeMotorVehicle In c.CommercialVehicle

                    ' Commercial vehicles are tested the same way, through
                    ' VehicleInformation.TrafficControlDevice.
                    If cv IsNot Nothing AndAlso cv.VehicleInformation IsNot Nothing AndAlso
                        Not cv.VehicleInformation.TrafficControlDevice.DeviceType.HasValue Then

                        Dim vehicleRef As String = "VehicleID " + cv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            If c.Bicycle IsNot Nothing Then

                For Each bc As typeVehicle In c.Bicycle

                    ' For bicycles, TrafficControlDevice is read directly from typeVehicle before
                    ' its DeviceType is checked.
                    If bc IsNot Nothing AndAlso
                        Not bc.TrafficControlDevice.DeviceType.HasValue Then

                        Dim vehicleRef As String = "VehicleID " + bc.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try

        ' The result lists every vehicle lacking a device type, in collection order.
        Return vr

    End Function
    ''' <summary>
    ''' Flags each vehicle whose TrafficControlDevice has no DeviceStatus value. This is the status
    ''' counterpart of the device-type rule and reads the same device object.
    ''' </summary>
    Private Function ApplyValidationRule140(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults

        Dim vr As New EditRuleValidationResults
        vr.ErrorText = String.Empty
        vr.WarningText = String.Empty

        Try

            '** Each rule will be exactly one of the following types of validations:  1-field level issues or 2-crash level issues (incl. all vehicles/drivers/occupants)
            '** Rule types 1 and 2 are of type ValidationRule.RuleAppliesTo.Field or ValidationRule.RuleAppliesTo.Crash, respectively.  
            '** Within each type, the validation may be a "Constant Value Comparison" or a "Value to Value Comparison"

            '** Rules within this rule are straight-forward constant value comparisons.
            '** There are no value to value comparisons.
            If c.MotorVehicle IsNot Nothing Then

                For Each mv As typeMotorVehicle In c.MotorVehicle

                    ' A vehicle may have a DeviceType but no DeviceStatus; this test looks only at
                    ' DeviceStatus, so such a vehicle is flagged here.
                    If mv IsNot Nothing AndAlso mv.VehicleInformation IsNot Nothing AndAlso
                        Not mv.VehicleInformation.TrafficControlDevice.DeviceStatus.HasValue Then

                        Dim vehicleRef As String = "VehicleID " + mv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            If c.CommercialVehicle IsNot Nothing Then

                For Each cv As typeMotorVehicle In c.CommercialVehicle

                    ' Commercial vehicles follow the same guard order and status test as motor
                    ' vehicles.
                    If cv IsNot Nothing AndAlso cv.VehicleInformation IsNot Nothing AndAlso
                        Not cv.VehicleInformation.TrafficControlDevice.DeviceStatus.HasValue Then

                        Dim vehicleRef As String = "VehicleID " + cv.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

            If c.Bicycle IsNot Nothing Then

                For Each bc As typeVehicle In c.Bicycle

                    ' Bicycles read DeviceStatus from their own TrafficControlDevice, and a
                    ' missing value gives one message per bicycle.
                    If bc IsNot Nothing AndAlso
                        Not bc.TrafficControlDevice.DeviceStatus.HasValue Then

                        Dim vehicleRef As String = "VehicleID " + bc.VehicleUnitTypeAndNumber.UnitNumber
                        If (r.RuleType = ValidationRule.RuleTypes.Acceptance) Then
                            vr.ErrorText += vbCrLf + "* Error (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfErrors += 1
                        Else
                            vr.WarningText += vbCrLf + "* Warning (Rule " + r.SourceRuleID + " | " + vehicleRef + "): " + r.RuleSummary
                            vr.CountOfWarnings += 1
                        End If

                    End If

                Next

            End If

        Catch ex As Exception
            ' Exceptions from the status checks go through ThrowValidatorException, the same
            ' handler used by every rule function in this class.
            ThrowValidatorException(ex)
        End Try

        ' Returns the combined status findings for all three vehicle collections as one result.
        Return vr

    End Function

#End Region


End Class
