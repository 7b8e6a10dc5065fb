' Each function applies one edit rule to a CrashesCrash and returns a fresh
' EditRuleValidationResults that holds any findings. All of them start with empty ErrorText and
' WarningText and test the crash. When the test calls for a finding, the function appends a
' line-break-prefixed message built from the rule's SourceRuleID and RuleSummary. The finding
' counts as an error when the rule's RuleType is Acceptance and as a warning otherwise. The
' person-level rules put the PersonID in the message and can add one finding per person, while the
' crash-level rules add at most one. Exceptions raised during a check are caught and passed to
' ThrowValidatorException, and no function writes to shared state.
Partial Public Class EditRulesValidator

#Region "CrashesCrash Validations"
	'09-0 The number of [nonmotorists] that have nonmotorist safety equipment data in the Nonmotorist Safety Equipment element must be greater than 0. (General Error)
	Private Function ApplyValidationRule090(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
		' Pass is set back to False before each person's list is scanned, so one person's result
		' never carries over to the next.
		Dim Pass As Boolean = False
		Dim ruleValidationResults As New EditRuleValidationResults
		' Both texts start empty, so every appended message begins with vbCrLf. For an Acceptance
		' rule and PersonID 4, ErrorText becomes a line break, then "* Error (Rule ", the
		' SourceRuleID, " | PersonID 4): " and the summary.
		ruleValidationResults.ErrorText = String.Empty
		ruleValidationResults.WarningText = String.Empty
		Try
			' A crash with no Nonmotorist array gives no finding, and so do null entries and
			' entries without personal information.
			If c.Nonmotorist IsNot Nothing Then
				Dim ErrorMessage As String
				For Each nMotorist As typeNonmotorist In c.Nonmotorist
					If nMotorist IsNot Nothing Then
						If nMotorist.NonmotoristPersonalInformation IsNot Nothing Then
							' Nonmotorists whose PersonID is 88 are left out of this check
							' entirely.
							If nMotorist.NonmotoristPersonalInformation.PersonID <> 88 Then
								' A person whose safety equipment list is Nothing is skipped. Only
								' a list that is present but holds no usable entry produces a
								' finding.
								If nMotorist.NonMotoristSafetyEquipment IsNot Nothing Then
									Pass = False
									' The person passes at the first entry whose value is anything
									' other than NotApplicable. Entries without a value are
									' ignored, so an empty list or one holding only NotApplicable
									' and Nothing entries fails.
									For Each e As typeNonmotoristSafetyEquipment? In nMotorist.NonMotoristSafetyEquipment
										If e.HasValue = True Then
											If e.Value = typeNonmotoristSafetyEquipment.NotApplicable Then
											Else
												Pass = True
												Exit For
											End If
										End If
									Next
									' A finding is added for each failing person, so three failing
									' nonmotorists give CountOfErrors 3 for an Acceptance rule or
									' CountOfWarnings 3 otherwise.
									If Not Pass Then
										ErrorMessage = "PersonID " & nMotorist.NonmotoristPersonalInformation.PersonID
										If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
											ruleValidationResults.ErrorText = ruleValidationResults.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrorMessage & "): " & r.RuleSummary
											ruleValidationResults.CountOfErrors += 1
										Else
											ruleValidationResults.WarningText = ruleValidationResults.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrorMessage & "): " & r.RuleSummary
											ruleValidationResults.CountOfWarnings += 1
										End If
									End If
								End If
							End If
						End If
					End If
				Next
			End If
		Catch ex As Exception
			' Any exception, such as one from reading a member, is handed to
			' ThrowValidatorException. If that call returns, the results gathered so far are
			' returned.
			ThrowValidatorException(ex)
		End Try
		Return ruleValidationResults
	End Function

	'09-1 The number of [witnesses] with [witness statement source] data in the Witness Statement Source element must be greater than 0. (General Error)
	Private Function ApplyValidationRule091(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
		' Uses the same per-person scan as the nonmotorist rule above, but over witnesses and
		' their WitnessStatementSource lists.
		Dim Pass As Boolean = False
		Dim ruleValidationResults As New EditRuleValidationResults
		ruleValidationResults.ErrorText = String.Empty
		ruleValidationResults.WarningText = String.Empty
		Try
			If c.Witness IsNot Nothing Then
				Dim ErrorMessage As String
				For Each w As typeWitness In c.Witness
					If w IsNot Nothing Then
						If w.WitnessPersonalInformation IsNot Nothing Then
							' Witnesses whose PersonID is 88 are not checked.
							If w.WitnessPersonalInformation.PersonID <> 88 Then
								If w.WitnessStatementSource IsNot Nothing Then
									Pass = False
									' An entry passes unless its value equals the code 88, and
									' Nothing entries are skipped. A witness whose list is empty
									' or holds only 88 and Nothing values therefore fails.
									For Each e As Nullable(Of typeWitnessWitnessStatementSource) In w.WitnessStatementSource
										If e.HasValue = True Then
											If e.Value = 88 Then
											Else
												Pass = True
												Exit For
											End If
										End If
									Next
									' Each failing witness adds its own finding, identified by its
									' PersonID.
									If Not Pass Then
										ErrorMessage = "PersonID " & w.WitnessPersonalInformation.PersonID
										If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
											ruleValidationResults.ErrorText = ruleValidationResults.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrorMessage & "): " & r.RuleSummary
											ruleValidationResults.CountOfErrors += 1
										Else
											ruleValidationResults.WarningText = ruleValidationResults.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrorMessage & "): " & r.RuleSummary
											ruleValidationResults.CountOfWarnings += 1
										End If
									End If
								End If
							End If
						End If
					End If
				Next
			End If
		Catch ex As Exception
			ThrowValidatorException(ex)
		End Try
		Return ruleValidationResults
	End Function

	'09-2 The number of [persons] with [condition of person at time of crash] data defined for the Motorist Driver, Motorist Passenger, and Nonmotorist details in the Persons at Crash section must be greater than 0. (Constraint Warning)
	Private Function ApplyValidationRule092(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
		' Two groups are checked in turn, motorists from GetMotorists and then nonmotorists. Both
		' add findings to the same result, so the counts are the combined total.
		Dim Pass As Boolean = False
		Dim ruleValidationResults As New EditRuleValidationResults
		ruleValidationResults.ErrorText = String.Empty
		ruleValidationResults.WarningText = String.Empty
		Try
			Dim ErrorMessage As String
			' If GetMotorists returns Nothing, the motorist pass is skipped but the nonmotorists
			' are still checked.
			Dim motorists() As typeMotorist = GetMotorists(c)
			If motorists IsNot Nothing Then
				For Each m As typeMotorist In motorists
					If m IsNot Nothing Then
						If m.MotoristPersonalInformation IsNot Nothing Then
							If m.MotoristPersonalInformation.PersonID <> 88 Then
								' Motorists for which IsPassenger or IsBusPassenger returns True
								' are not checked. Only the remaining motorists need a condition
								' entry.
								If Not IsPassenger(c, m) Then
									If Not IsBusPassenger(c, m) Then
										If m.MotoristPersonalInformation.ConditionOfPersonAtTimeOfCrash IsNot Nothing Then
											Pass = False
											' A motorist passes at the first condition entry other
											' than NotApplicable, and Nothing entries are ignored.
											' A present but empty list fails, while a list that is
											' Nothing is skipped.
											For Each e As typePersonConditionCode? In m.MotoristPersonalInformation.ConditionOfPersonAtTimeOfCrash
												If e.HasValue = True Then
													If e.Value = typePersonConditionCode.NotApplicable Then
													Else
														Pass = True
														Exit For
													End If
												End If
											Next
											If Not Pass Then
												ErrorMessage = "PersonID " & m.MotoristPersonalInformation.PersonID
												If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
													ruleValidationResults.ErrorText = ruleValidationResults.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrorMessage & "): " & r.RuleSummary
													ruleValidationResults.CountOfErrors += 1
												Else
													ruleValidationResults.WarningText = ruleValidationResults.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrorMessage & "): " & r.RuleSummary
													ruleValidationResults.CountOfWarnings += 1
												End If
											End If
										End If
									End If
								End If
							End If
						End If
					End If
				Next
			End If
			' Nonmotorists are checked without any passenger filter, reusing Pass, which is reset
			' for each person.
			If c.Nonmotorist IsNot Nothing Then
				For Each p As typeNonmotorist In c.Nonmotorist
					If p IsNot Nothing Then
						If p.NonmotoristPersonalInformation IsNot Nothing Then
							If p.NonmotoristPersonalInformation.PersonID <> 88 Then
								If p.NonmotoristPersonalInformation.ConditionOfPersonAtTimeOfCrash IsNot Nothing Then
									Pass = False
									For Each e As typePersonConditionCode? In p.NonmotoristPersonalInformation.ConditionOfPersonAtTimeOfCrash
										If e.HasValue = True Then
											If e.Value = typePersonConditionCode.NotApplicable Then
											Else
												Pass = True
												Exit For
											End If
										End If
									Next
									' Failing nonmotorists are reported the same way as failing
									' motorists, with their PersonID in the message.
									If Not Pass Then
										ErrorMessage = "PersonID " & p.NonmotoristPersonalInformation.PersonID
										If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
											ruleValidationResults.ErrorText = ruleValidationResults.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrorMessage & "): " & r.RuleSummary
											ruleValidationResults.CountOfErrors += 1
										Else
											ruleValidationResults.WarningText = ruleValidationResults.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrorMessage & "): " & r.RuleSummary
											ruleValidationResults.CountOfWarnings += 1
										End If
									End If
								End If
							End If
						End If
					End If
				Next
			End If
		Catch ex As Exception
			ThrowValidatorException(ex)
		End Try
		Return ruleValidationResults
	End Function

	'09-3 At least one crash must be described. (General Error)
	Private Function ApplyValidationRule093(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
		Dim ruleValidationResults As New EditRuleValidationResults
		ruleValidationResults.ErrorText = String.Empty
		ruleValidationResults.WarningText = String.Empty
		Try
			' Count adds the lengths of the MotorVehicle and CommercialVehicle arrays and the
			' Bicycle count, treating Nothing as zero. For example, one commercial vehicle with
			' MotorVehicle and Bicycle both Nothing gives 1 and passes.
			Dim Count As Integer = 0
			If c.MotorVehicle IsNot Nothing Then
				Count += c.MotorVehicle.Length
			End If
			If c.CommercialVehicle IsNot Nothing Then
				Count += c.CommercialVehicle.Length
			End If
			If c.Bicycle IsNot Nothing Then
				Count += c.Bicycle.Count
			End If
			' Only a total of zero records a finding, and this message has no PersonID part.
			If Count < 1 Then
				If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
					ruleValidationResults.ErrorText = ruleValidationResults.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
					ruleValidationResults.CountOfErrors += 1
				Else
					ruleValidationResults.WarningText = ruleValidationResults.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
					ruleValidationResults.CountOfWarnings += 1
				End If
			End If
		Catch ex As Exception
			ThrowValidatorException(ex)
		End Try
		Return ruleValidationResults
	End Function

	'09-4 At least one Motorist Driver must be described. (General Error)
	Private Function ApplyValidationRule094(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
		Dim ruleValidationResults As New EditRuleValidationResults
		ruleValidationResults.ErrorText = String.Empty
		ruleValidationResults.WarningText = String.Empty
		Try
			' Count is the length of the Driver array, or 0 when Driver is Nothing. An empty array
			' fails the same way as a missing one, and one driver is enough to pass.
			Dim Count As Integer = 0
			If c.Driver IsNot Nothing Then
				Count += c.Driver.Length
			End If
			If Count < 1 Then
				If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
					ruleValidationResults.ErrorText = ruleValidationResults.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
					ruleValidationResults.CountOfErrors += 1
				Else
					ruleValidationResults.WarningText = ruleValidationResults.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
					ruleValidationResults.CountOfWarnings += 1
				End If
			End If
		Catch ex As Exception
			ThrowValidatorException(ex)
		End Try
		Return ruleValidationResults
	End Function

	'09-5 The [fatal crash law enforcement presence year, month, day] must not be later than today's year, month, day. (General Error)
	Private Function ApplyValidationRule095(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
		Dim ruleValidationResults As New EditRuleValidationResults
		ruleValidationResults.ErrorText = String.Empty
		ruleValidationResults.WarningText = String.Empty
		Try
			' The test reads CrashDate from DateAndTimeOfCrash and compares it with Date.Now,
			' which includes the current time of day. A CrashDate holding a time later today would
			' therefore also be flagged. CaseSummary and CrashSummary are not checked for Nothing,
			' so if either is missing the exception goes to the Catch.
			If c.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue AndAlso (c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate > Date.Now) Then
				If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
					ruleValidationResults.ErrorText = ruleValidationResults.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
					ruleValidationResults.CountOfErrors += 1
				Else
					ruleValidationResults.WarningText = ruleValidationResults.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
					ruleValidationResults.CountOfWarnings += 1
				End If
			End If
		Catch ex As Exception
			ThrowValidatorException(ex)
		End Try
		Return ruleValidationResults
	End Function

	'09-6 The [law enforcement approval date] must not be later than today. (General Error)
	Private Function ApplyValidationRule096(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
		Dim ruleValidationResults As New EditRuleValidationResults
		ruleValidationResults.ErrorText = String.Empty
		ruleValidationResults.WarningText = String.Empty
		Try
			' A missing ApprovalDate passes. A value later than the current moment records one
			' finding. LawEnforcementSummary is read without a Nothing check.
			If c.CaseSummary.LawEnforcementSummary.ApprovalDate.HasValue AndAlso (c.CaseSummary.LawEnforcementSummary.ApprovalDate > Date.Now) Then
				If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
					ruleValidationResults.ErrorText = ruleValidationResults.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
					ruleValidationResults.CountOfErrors += 1
				Else
					ruleValidationResults.WarningText = ruleValidationResults.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
					ruleValidationResults.CountOfWarnings += 1
				End If
			End If
		Catch ex As Exception
			ThrowValidatorException(ex)
		End Try
		Return ruleValidationResults
	End Function

	'09-7 The non rail crash must be described as a MvC or involve at least one Motor Vehicle. (General Error)
	Private Function ApplyValidationRule097(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
		' Here Pass marks the condition that triggers a finding, not a success.
		Dim Pass As Boolean = False
		Dim ruleValidationResults As New EditRuleValidationResults
		ruleValidationResults.ErrorText = String.Empty
		ruleValidationResults.WarningText = String.Empty
		Try
			' Bicycle may be Nothing, which counts as zero. Only a crash with no bicycles and
			' CountOfMotorVehicles exactly 1 is examined further, so a count of 2 leaves Pass
			' False and gives no finding.
			Dim BicyclesCount As Integer = 0
			If c.Bicycle IsNot Nothing Then
				BicyclesCount = c.Bicycle.Count
			End If
			If BicyclesCount = 0 Then
				If c.CaseSummary.CrashSummary.EntityCounts.CountOfMotorVehicles = 1 Then
					' Every SequenceOfEvents entry of each motor vehicle is compared with 22 and
					' 23. The loops keep going after a match, which leaves Pass True.
					If Not Pass AndAlso c.MotorVehicle IsNot Nothing Then
						For Each mov As typeMotorVehicle In c.MotorVehicle
							If mov IsNot Nothing Then
								If mov.VehicleInformation.SequenceOfEvents IsNot Nothing Then
									For Each career As Nullable(Of typeVehicleEvent) In mov.VehicleInformation.SequenceOfEvents
										If career.HasValue = True Then
											' The HasValue guard makes each nullable comparison
											' yield a definite Boolean instead of Nothing.
											If (career = 22 Or career = 23) Then
												Pass = True
											End If
										End If
									Next
								End If
							End If
						Next
					End If
					' Commercial vehicles, iterated as typeMotorVehicle, are scanned only when no
					' motor vehicle matched. VehicleInformation is read without a Nothing check
					' for both kinds of vehicle.
					If Not Pass AndAlso c.CommercialVehicle IsNot Nothing Then
						For Each cmv As typeMotorVehicle In c.CommercialVehicle
							If cmv IsNot Nothing Then
								If cmv.VehicleInformation.SequenceOfEvents IsNot Nothing Then
									For Each career As Nullable(Of typeVehicleEvent) In cmv.VehicleInformation.SequenceOfEvents
										If career.HasValue = True Then
											If (career = 22 Or career = 23) Then
												Pass = True
											End If
										End If
									Next
								End If
							End If
						Next
					End If

				End If
			End If
			' One finding is recorded when any vehicle in a bicycle-free crash with a count of one
			' lists event 22 or 23.
			If Pass Then
				If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
					ruleValidationResults.ErrorText = ruleValidationResults.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
					ruleValidationResults.CountOfErrors += 1
				Else
					ruleValidationResults.WarningText = ruleValidationResults.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
					ruleValidationResults.CountOfWarnings += 1
				End If
			End If
		Catch ex As Exception
			ThrowValidatorException(ex)
		End Try
		Return ruleValidationResults
	End Function

	'09-8 A [manner of crash impact] other than [not applicable] must be defined for a non-rail crash involving only one Motor Vehicle.(General Error)
	Private Function ApplyValidationRule098(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
		' As in the rule above, Pass True is what triggers the finding.
		Dim Pass As Boolean = False
		Dim ruleValidationResults As New EditRuleValidationResults
		ruleValidationResults.ErrorText = String.Empty
		ruleValidationResults.WarningText = String.Empty
		Try
			Dim BicyclesCount As Integer = 0
			If c.Bicycle IsNot Nothing Then
				BicyclesCount = c.Bicycle.Count
			End If
			' For example, no bicycles, CountOfMotorVehicles 1 and MannerOfCrashCollisionImpact
			' set to any value other than 88 make Pass True and add one finding. No finding is
			' added when the value is Nothing or 88, when bicycles are present, or when the count
			' is not 1.
			If BicyclesCount = 0 Then
				If c.CaseSummary.CrashSummary.EntityCounts.CountOfMotorVehicles = 1 Then
					' The IsNot Nothing test comes first so the comparison with 88 only runs on a
					' value that is present.
					If c.CaseSummary.CrashSummary.MannerOfCrashCollisionImpact IsNot Nothing AndAlso c.CaseSummary.CrashSummary.MannerOfCrashCollisionImpact <> 88 Then
						Pass = True
					End If
				End If
			End If
			If Pass Then
				If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
					ruleValidationResults.ErrorText = ruleValidationResults.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
					ruleValidationResults.CountOfErrors += 1
				Else
					ruleValidationResults.WarningText = ruleValidationResults.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
					ruleValidationResults.CountOfWarnings += 1
				End If
			End If
		Catch ex As Exception
			ThrowValidatorException(ex)
		End Try
		Return ruleValidationResults
	End Function

	'09-9 A connected crash must be described as work zone related or first harmful event must be defined with 17 (object struck not fixed work zone related equipment). (General Error)
	Private Function ApplyValidationRule099(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
		Dim Pass As Boolean = False
		' value is declared here but never read below.
		Dim value As Integer = -1
		Dim ruleValidationResults As New EditRuleValidationResults
		ruleValidationResults.ErrorText = String.Empty
		ruleValidationResults.WarningText = String.Empty
		Try
			' Only crashes whose FirstHarmfulEvent has the value 17 are checked further. All other
			' crashes, including those with no value, produce no finding.
			Pass = (c.CaseSummary.CrashSummary.FirstHarmfulEvent.HasValue AndAlso c.CaseSummary.CrashSummary.FirstHarmfulEvent = 17)
			If Pass Then
				' Pass2 starts True and is combined with five conditions using And, which
				' evaluates every line rather than stopping early. Each condition is guarded by
				' HasValue, so a missing field makes it False instead of Nothing.
				Dim Pass2 As Boolean = True
				' IsCrashRelatedToAWorkZone must equal 2, while the four fields that follow must
				' be present and not equal 88.
				Pass2 = (Pass2 And (c.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone.HasValue AndAlso c.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone = 2))
				Pass2 = (Pass2 And (c.CaseSummary.CrashSummary.WorkZoneRelated.LocationOfCrashRelativeToWorkZone.HasValue AndAlso c.CaseSummary.CrashSummary.WorkZoneRelated.LocationOfCrashRelativeToWorkZone <> 88))
				Pass2 = (Pass2 And (c.CaseSummary.CrashSummary.WorkZoneRelated.TypeOfWorkZone.HasValue AndAlso c.CaseSummary.CrashSummary.WorkZoneRelated.TypeOfWorkZone <> 88))
				Pass2 = (Pass2 And (c.CaseSummary.CrashSummary.WorkZoneRelated.WorkerPresence.HasValue AndAlso c.CaseSummary.CrashSummary.WorkZoneRelated.WorkerPresence <> 88))
				Pass2 = (Pass2 And (c.CaseSummary.CrashSummary.WorkZoneRelated.LawEnforcementPresence.HasValue AndAlso c.CaseSummary.CrashSummary.WorkZoneRelated.LawEnforcementPresence <> 88))
				' For example, FirstHarmfulEvent 17 and IsCrashRelatedToAWorkZone 2, with three
				' fields set but WorkerPresence equal to 88, leave Pass2 False and add one
				' finding. WorkZoneRelated itself is read without a Nothing check.
				If Pass2 = False Then
					If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
						ruleValidationResults.ErrorText = ruleValidationResults.ErrorText & vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
						ruleValidationResults.CountOfErrors += 1
					Else
						ruleValidationResults.WarningText = ruleValidationResults.WarningText & vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
						ruleValidationResults.CountOfWarnings += 1
					End If
				End If
			End If
		Catch ex As Exception
			ThrowValidatorException(ex)
		End Try
		' The result carries at most one finding for this rule, and none when FirstHarmfulEvent is
		' not 17.
		Return ruleValidationResults
	End Function
#End Region

End Class
