' Checks a crash record for persons whose required attributes are blank, and reports each one
' against a single edit rule. Each ApplyValidationRuleNNN method takes the crash and one rule,
' walks the drivers, the nonmotorists or both, and tests one nullable field, array or sub-object
' per person. Each person who fails the test adds one line to a new EditRuleValidationResults. The
' line goes to the error text and count when the rule's type is Acceptance, and to the warning
' text and count for any other type. Each call builds and returns its own result object, and no
' method here reassigns its ByRef parameters, so one rule's outcome does not depend on another
' having run first.
Imports System.Xml.Serialization
Imports CrashUploader
Imports CrashValidator.CrashSchemaValidator
Partial Public Class EditRulesValidator

#Region "Validation rules implementation"


    ''' <summary>
    ''' Flags a person whose condition-at-time-of-crash list is missing, empty or has no value in
    ''' its first slot. Later slots are never read, so a list of {Nothing, 3} is flagged while {3,
    ''' Nothing} passes.
    ''' </summary>
    Private Function ApplyValidationRule113(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        ' The texts start as empty strings, so a crash with no flagged persons gives back empty
        ' texts rather than Nothing, with neither count incremented.
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            ' A crash with no driver array goes straight to the nonmotorist pass. Both passes run
            ' on their own and append to the same Res, so driver entries always come before
            ' nonmotorist entries.
            If Not c.Driver Is Nothing Then
                For Each d As typeMotorist In c.Driver
                    ' Null array entries are skipped. A driver without personal information is
                    ' never flagged, because the report line needs its PersonID.
                    If Not d Is Nothing Then
                        If Not d.MotoristPersonalInformation Is Nothing Then
                            ' OrElse short-circuits, so Length is read only on a non-null array
                            ' and element 0 only on a non-empty one. Reordering these three tests
                            ' would throw on a missing or empty list instead of flagging it.
                            If d.MotoristPersonalInformation.ConditionOfPersonAtTimeOfCrash Is Nothing OrElse d.MotoristPersonalInformation.ConditionOfPersonAtTimeOfCrash.Length = 0 OrElse Not d.MotoristPersonalInformation.ConditionOfPersonAtTimeOfCrash(0).HasValue Then
                                ' PersonID is joined with the & operator, which treats Nothing as
                                ' an empty string, so a missing ID gives "Person ID " with nothing
                                ' after it rather than an exception.
                                Dim s As String = "Person ID " & d.MotoristPersonalInformation.PersonID
                                'Make sure to change IIf condition below when new edit rules are placed in production
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    ' Each entry begins with vbCrLf, so the text opens with a line
                                    ' break. For rule ID 113 and person 7 this appends a new line
                                    ' reading "* Error (Rule 113 | Person ID 7): " followed by the
                                    ' rule summary.
                                    Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    ' One increment per flagged person. Two drivers missing the
                                    ' value give CountOfErrors 2 and two lines in ErrorText, which
                                    ' keeps the count and the number of lines equal.
                                    Res.CountOfErrors += 1
                                Else
                                    ' Every rule type other than Acceptance lands here. A type
                                    ' added to RuleTypes later is reported as a warning unless the
                                    ' test above is changed.
                                    Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Same check for nonmotorists, read through NonmotoristPersonalInformation. A
            ' nonmotorist without personal information is likewise skipped instead of reported.
            If Not c.Nonmotorist Is Nothing Then
                For Each d As typeNonmotorist In c.Nonmotorist
                    If Not d Is Nothing Then
                        If Not d.NonmotoristPersonalInformation Is Nothing Then
                            ' Here too only element 0 decides the outcome, and the same
                            ' short-circuit order protects the index.
                            If d.NonmotoristPersonalInformation.ConditionOfPersonAtTimeOfCrash Is Nothing OrElse d.NonmotoristPersonalInformation.ConditionOfPersonAtTimeOfCrash.Length = 0 OrElse Not d.NonmotoristPersonalInformation.ConditionOfPersonAtTimeOfCrash(0).HasValue Then
                                Dim s As String = "Person ID " & d.NonmotoristPersonalInformation.PersonID
                                'Make sure to change IIf condition below when new edit rules are placed in production
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfErrors += 1
                                Else
                                    Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ' Any exception raised while walking the record is passed to ThrowValidatorException.
            ' If that call returns, the Return below hands back whatever was appended before the
            ' failure.
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Flags a person whose ActionTakenByOfficer has no value. This is a single nullable field, so
    ''' unlike rule 113 there is no array length or first-element guard.
    ''' </summary>
    Private Function ApplyValidationRule114(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If Not c.Driver Is Nothing Then
                For Each d As typeMotorist In c.Driver
                    If Not d Is Nothing Then
                        If Not d.MotoristPersonalInformation Is Nothing Then
                            ' HasValue is read directly, because the personal information holding
                            ' the field was null-checked one line above.
                            If Not d.MotoristPersonalInformation.ActionTakenByOfficer.HasValue Then
                                Dim s As String = "Person ID " & d.MotoristPersonalInformation.PersonID
                                'Make sure to change IIf condition below when new edit rules are placed in production
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfErrors += 1
                                Else
                                    Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            If Not c.Nonmotorist Is Nothing Then
                For Each d As typeNonmotorist In c.Nonmotorist
                    If Not d Is Nothing Then
                        If Not d.NonmotoristPersonalInformation Is Nothing Then
                            ' Nonmotorists get the identical test, and their entries follow any
                            ' driver entries in the same texts.
                            If Not d.NonmotoristPersonalInformation.ActionTakenByOfficer.HasValue Then
                                Dim s As String = "Person ID " & d.NonmotoristPersonalInformation.PersonID
                                'Make sure to change IIf condition below when new edit rules are placed in production
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfErrors += 1
                                Else
                                    Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        ' A crash whose drivers and nonmotorists all carry the value returns the result unchanged
        ' from its initial empty state.
        Return Res
    End Function

    ''' <summary>
    ''' Flags a person with no alcohol test at all, or with a test whose TestStatus has no value.
    ''' Both cases produce the same single entry for that person.
    ''' </summary>
    Private Function ApplyValidationRule115(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If Not c.Driver Is Nothing Then
                For Each d As typeMotorist In c.Driver
                    If Not d Is Nothing Then
                        If Not d.MotoristPersonalInformation Is Nothing Then
                            ' The Is Nothing test must come first. OrElse then skips the
                            ' TestStatus read, which would otherwise throw on a null AlcoholTest.
                            If d.MotoristPersonalInformation.AlcoholTest Is Nothing OrElse Not d.MotoristPersonalInformation.AlcoholTest.TestStatus.HasValue Then
                                Dim s As String = "Person ID " & d.MotoristPersonalInformation.PersonID
                                'Make sure to change IIf condition below when new edit rules are placed in production
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfErrors += 1
                                Else
                                    Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            If Not c.Nonmotorist Is Nothing Then
                For Each d As typeNonmotorist In c.Nonmotorist
                    If Not d Is Nothing Then
                        If Not d.NonmotoristPersonalInformation Is Nothing Then
                            ' Nonmotorist form of the alcohol-status test, with the same
                            ' null-first ordering.
                            If d.NonmotoristPersonalInformation.AlcoholTest Is Nothing OrElse Not d.NonmotoristPersonalInformation.AlcoholTest.TestStatus.HasValue Then
                                Dim s As String = "Person ID " & d.NonmotoristPersonalInformation.PersonID
                                'Make sure to change IIf condition below when new edit rules are placed in production
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfErrors += 1
                                Else
                                    Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Same shape as rule 115 but tests TypeOfTest. A person with a status but no type is flagged
    ''' here and not there, while a person with no AlcoholTest is flagged by both rules.
    ''' </summary>
    Private Function ApplyValidationRule116(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If Not c.Driver Is Nothing Then
                For Each d As typeMotorist In c.Driver
                    If Not d Is Nothing Then
                        If Not d.MotoristPersonalInformation Is Nothing Then
                            ' A present AlcoholTest with a TypeOfTest value passes, whatever its
                            ' TestStatus holds.
                            If d.MotoristPersonalInformation.AlcoholTest Is Nothing OrElse Not d.MotoristPersonalInformation.AlcoholTest.TypeOfTest.HasValue Then
                                Dim s As String = "Person ID " & d.MotoristPersonalInformation.PersonID
                                'Make sure to change IIf condition below when new edit rules are placed in production
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfErrors += 1
                                Else
                                    Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            If Not c.Nonmotorist Is Nothing Then
                For Each d As typeNonmotorist In c.Nonmotorist
                    If Not d Is Nothing Then
                        If Not d.NonmotoristPersonalInformation Is Nothing Then
                            ' The nonmotorist branch repeats the driver test on
                            ' NonmotoristPersonalInformation.
                            If d.NonmotoristPersonalInformation.AlcoholTest Is Nothing OrElse Not d.NonmotoristPersonalInformation.AlcoholTest.TypeOfTest.HasValue Then
                                Dim s As String = "Person ID " & d.NonmotoristPersonalInformation.PersonID
                                'Make sure to change IIf condition below when new edit rules are placed in production
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfErrors += 1
                                Else
                                    Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Drug-test counterpart of rule 115. Flags a person whose DrugTest is missing or whose
    ''' TestStatus has no value.
    ''' </summary>
    Private Function ApplyValidationRule117(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If Not c.Driver Is Nothing Then
                For Each d As typeMotorist In c.Driver
                    If Not d Is Nothing Then
                        If Not d.MotoristPersonalInformation Is Nothing Then
                            ' The null check on DrugTest guards the TestStatus read, as in the
                            ' alcohol rules.
                            If d.MotoristPersonalInformation.DrugTest Is Nothing OrElse Not d.MotoristPersonalInformation.DrugTest.TestStatus.HasValue Then
                                Dim s As String = "Person ID " & d.MotoristPersonalInformation.PersonID
                                'Make sure to change IIf condition below when new edit rules are placed in production
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfErrors += 1
                                Else
                                    Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            If Not c.Nonmotorist Is Nothing Then
                For Each d As typeNonmotorist In c.Nonmotorist
                    If Not d Is Nothing Then
                        If Not d.NonmotoristPersonalInformation Is Nothing Then
                            ' Nonmotorists are checked against the same drug-test status
                            ' condition.
                            If d.NonmotoristPersonalInformation.DrugTest Is Nothing OrElse Not d.NonmotoristPersonalInformation.DrugTest.TestStatus.HasValue Then
                                Dim s As String = "Person ID " & d.NonmotoristPersonalInformation.PersonID
                                'Make sure to change IIf condition below when new edit rules are placed in production
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfErrors += 1
                                Else
                                    Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Drug-test counterpart of rule 116, testing TypeOfTest. A missing DrugTest therefore raises
    ''' this rule and rule 117 for the same person.
    ''' </summary>
    Private Function ApplyValidationRule118(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If Not c.Driver Is Nothing Then
                For Each d As typeMotorist In c.Driver
                    If Not d Is Nothing Then
                        If Not d.MotoristPersonalInformation Is Nothing Then
                            ' A DrugTest with a type but no status passes this rule and is left to
                            ' rule 117.
                            If d.MotoristPersonalInformation.DrugTest Is Nothing OrElse Not d.MotoristPersonalInformation.DrugTest.TypeOfTest.HasValue Then
                                Dim s As String = "Person ID " & d.MotoristPersonalInformation.PersonID
                                'Make sure to change IIf condition below when new edit rules are placed in production
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfErrors += 1
                                Else
                                    Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            If Not c.Nonmotorist Is Nothing Then
                For Each d As typeNonmotorist In c.Nonmotorist
                    If Not d Is Nothing Then
                        If Not d.NonmotoristPersonalInformation Is Nothing Then
                            ' Same type test for nonmotorists, added after the driver entries.
                            If d.NonmotoristPersonalInformation.DrugTest Is Nothing OrElse Not d.NonmotoristPersonalInformation.DrugTest.TypeOfTest.HasValue Then
                                Dim s As String = "Person ID " & d.NonmotoristPersonalInformation.PersonID
                                'Make sure to change IIf condition below when new edit rules are placed in production
                                If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                    Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfErrors += 1
                                Else
                                    Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                    Res.CountOfWarnings += 1
                                End If
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    Private Function ApplyValidationRule119(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    Private Function ApplyValidationRule120(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    Private Function ApplyValidationRule121(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    Private Function ApplyValidationRule122(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    Private Function ApplyValidationRule123(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Rule 124 checks drivers only, so nonmotorists never draw this flag. It adds one flag per
    ''' driver with personal information and no speeding-related value.
    ''' </summary>
    Private Function ApplyValidationRule124(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If Not c.Driver Is Nothing Then
                For Each d As typeMotorist In c.Driver
                    If Not d Is Nothing Then
                        ' The two conditions are joined by AndAlso. When SpeedingRelated already
                        ' has a value, the personal information is not examined, and when it is
                        ' missing the null test keeps the PersonID read below from running on a
                        ' null object.
                        If Not d.SpeedingRelated.HasValue AndAlso Not d.MotoristPersonalInformation Is Nothing Then
                            Dim s As String = "Person ID " & d.MotoristPersonalInformation.PersonID
                            'Make sure to change IIf condition below when new edit rules are placed in production
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                ' Entries use the same line format as the other rules, so texts
                                ' from several rules can be joined without reformatting.
                                Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfErrors += 1
                            Else
                                Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Flags a driver whose DriverActions member is Nothing. Only presence is tested, and
    ''' nonmotorists are not examined by this rule.
    ''' </summary>
    Private Function ApplyValidationRule125(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If Not c.Driver Is Nothing Then
                For Each d As typeMotorist In c.Driver
                    If Not d Is Nothing Then
                        ' Any non-null DriverActions passes, so no per-entry content is checked
                        ' here.
                        If d.DriverActions Is Nothing Then
                            Dim s As String = "Person ID " & d.MotoristPersonalInformation.PersonID
                            'Make sure to change IIf condition below when new edit rules are placed in production
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfErrors += 1
                            Else
                                Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Flags a driver whose DriverDistractedBy has no value. The field sits on the driver object
    ''' itself rather than on its personal information, and only drivers are walked.
    ''' </summary>
    Private Function ApplyValidationRule126(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If Not c.Driver Is Nothing Then
                For Each d As typeMotorist In c.Driver
                    If Not d Is Nothing Then
                        ' A driver whose DriverDistractedBy holds any value, of any kind, passes.
                        If Not d.DriverDistractedBy.HasValue Then
                            Dim s As String = "Person ID " & d.MotoristPersonalInformation.PersonID
                            'Make sure to change IIf condition below when new edit rules are placed in production
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfErrors += 1
                            Else
                                Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Flags a nonmotorist who has no prior-to-crash action record, or whose record has no
    ''' ActionOrCircumstance value. Drivers are not examined.
    ''' </summary>
    Private Function ApplyValidationRule127(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If Not c.Nonmotorist Is Nothing Then
                For Each d As typeNonmotorist In c.Nonmotorist
                    If Not d Is Nothing Then
                        ' As in rule 115, the null test on the record comes first, so
                        ' ActionOrCircumstance is read only when the record exists.
                        If d.NonMotoristActionOrCircumstancePriorToCrash Is Nothing OrElse Not d.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance.HasValue Then
                            Dim s As String = "Person ID " & d.NonmotoristPersonalInformation.PersonID
                            'Make sure to change IIf condition below when new edit rules are placed in production
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfErrors += 1
                            Else
                                Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Reads the same prior-to-crash record as rule 127 but tests ToOrFromSchool. A missing record
    ''' therefore triggers both rules for the same person, while a record with only one field set
    ''' triggers just one of them.
    ''' </summary>
    Private Function ApplyValidationRule128(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If Not c.Nonmotorist Is Nothing Then
                For Each d As typeNonmotorist In c.Nonmotorist
                    If Not d Is Nothing Then
                        ' A record with ActionOrCircumstance set but ToOrFromSchool empty is
                        ' flagged here and passes rule 127.
                        If d.NonMotoristActionOrCircumstancePriorToCrash Is Nothing OrElse Not d.NonMotoristActionOrCircumstancePriorToCrash.ToOrFromSchool.HasValue Then
                            Dim s As String = "Person ID " & d.NonmotoristPersonalInformation.PersonID
                            'Make sure to change IIf condition below when new edit rules are placed in production
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfErrors += 1
                            Else
                                Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Flags a nonmotorist whose at-time-of-crash action list is missing, empty or blank in its
    ''' first slot, with the same first-element-only test as rule 113.
    ''' </summary>
    Private Function ApplyValidationRule129(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If Not c.Nonmotorist Is Nothing Then
                For Each d As typeNonmotorist In c.Nonmotorist
                    If Not d Is Nothing Then
                        ' The length test stands before the index, so an empty array is reported
                        ' instead of raising an index error.
                        If d.NonMotoristActionsOrCircumstancesAtTimeofCrash Is Nothing OrElse d.NonMotoristActionsOrCircumstancesAtTimeofCrash.Length = 0 OrElse Not d.NonMotoristActionsOrCircumstancesAtTimeofCrash(0).HasValue Then
                            Dim s As String = "Person ID " & d.NonmotoristPersonalInformation.PersonID
                            'Make sure to change IIf condition below when new edit rules are placed in production
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfErrors += 1
                            Else
                                Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    Private Function ApplyValidationRule130(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try

        Catch ex As Exception
            ThrowValidatorException(ex)
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Flags a nonmotorist whose safety equipment list is missing, empty or has no value at index
    ''' 0. A list of {Nothing, 2} is flagged, because later slots are ignored.
    ''' </summary>
    Private Function ApplyValidationRule131(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim Res As New EditRuleValidationResults With {.ErrorText = String.Empty, .WarningText = String.Empty}
        Try
            If Not c.Nonmotorist Is Nothing Then
                For Each d As typeNonmotorist In c.Nonmotorist
                    If Not d Is Nothing Then
                        ' The OrElse chain evaluates left to right and stops at the first true
                        ' test, so each later test runs only on a list already known to be
                        ' non-null and non-empty.
                        If d.NonMotoristSafetyEquipment Is Nothing OrElse d.NonMotoristSafetyEquipment.Length = 0 OrElse Not d.NonMotoristSafetyEquipment(0).HasValue Then
                            Dim s As String = "Person ID " & d.NonmotoristPersonalInformation.PersonID
                            'Make sure to change IIf condition below when new edit rules are placed in production
                            If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                                ' Only nonmotorists reach this point, so the counts for this rule
                                ' equal the number of nonmotorists flagged.
                                Res.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfErrors += 1
                            Else
                                Res.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & s & "): " & r.RuleSummary
                                Res.CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ' Failures while reading the nonmotorist entries go through the same
            ' ThrowValidatorException path as the other rules.
            ThrowValidatorException(ex)
        End Try
        ' Res is returned whether or not anyone was flagged. Its counts show whether any entry was
        ' added.
        Return Res
    End Function

#End Region

End Class
