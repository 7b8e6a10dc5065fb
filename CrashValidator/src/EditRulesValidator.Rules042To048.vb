' Applies crash-report edit rules 042 to 048 to a CrashesCrash, each method scanning people or
' vehicles and returning a fresh EditRuleValidationResults with accumulated message text and
' counts. Rules 042 to 045 check that alcohol and drug test status and test type agree for
' motorists (from GetMotorists) and nonmotorists; rule 046 checks driver seating positions; rule
' 047 looks for repeated PersonIDs among motorists, nonmotorists and witnesses; rule 048 looks for
' repeated vehicle unit numbers. Every method picks error or warning from the rule's RuleType,
' with Acceptance giving an error, and tags each message with SourceRuleID, a location and
' RuleSummary. The methods share no state, so they can be called in any order, and each hands any
' exception to ThrowValidatorException.
Partial Public Class EditRulesValidator

    ''' <summary>
    ''' Reports each motorist or nonmotorist whose alcohol TestStatus is TestGiven or TestRefused
    ''' but whose TypeOfTest is missing or 88, adding one message per such person; it is the
    ''' converse of rule 043.
    ''' </summary>
    Private Function ApplyValidationRule042(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim ErrLocation As String = String.Empty
        Dim BlnErr As Boolean = False
        Dim BlnErrTemp As Boolean = False
        Dim BlnErrTemp2 As Boolean = False
        Dim iCode As Integer = -1
        Dim intNotDetermined As Integer = -1

        Dim VRes As New EditRuleValidationResults
        With VRes
            ' Both texts start empty so that the += appends below build a list of messages, one
            ' per reported person.
            .ErrorText = String.Empty
            .WarningText = String.Empty

            Try
                ' The motorist list comes from GetMotorists rather than directly from c, and it is
                ' iterated without a null check, unlike c.Nonmotorist below.
                Dim motorists As typeMotorist() = GetMotorists(c)
                For Each m As typeMotorist In motorists
                    ' The ternary If yields False when the person, the AlcoholTest or its
                    ' TestStatus is Nothing, so people with no recorded status are skipped rather
                    ' than reported; the two status values are compared only when all three are
                    ' present.
                    If (If((m Is Nothing OrElse m.MotoristPersonalInformation.AlcoholTest Is Nothing OrElse m.MotoristPersonalInformation.AlcoholTest.TestStatus Is Nothing), False, m.MotoristPersonalInformation.AlcoholTest.TestStatus = typePersonAlcoholTestTestStatus.TestGiven OrElse m.MotoristPersonalInformation.AlcoholTest.TestStatus = typePersonAlcoholTestTestStatus.TestRefused)) Then
                        ' A missing TypeOfTest is replaced by 88 before the comparison, so missing
                        ' and 88 are both reported. For example, TestRefused with TypeOfTest
                        ' Nothing gives 88 = 88, which is True and produces a report, while
                        ' TypeOfTest 1 gives False.
                        BlnErrTemp2 = IIf(m.MotoristPersonalInformation.AlcoholTest.TypeOfTest IsNot Nothing, m.MotoristPersonalInformation.AlcoholTest.TypeOfTest, 88) = 88
                        If (BlnErrTemp2) Then
                            ErrLocation = "PersonID " & m.MotoristPersonalInformation.PersonID
                            ' Acceptance rules append an error line and increment CountOfErrors,
                            ' and any other RuleType appends a warning line instead. Each line is
                            ' prefixed with vbCrLf and reads "* Error (Rule <SourceRuleID> |
                            ' PersonID <id>): <RuleSummary>".
                            If (r.RuleType = ValidationRule.RuleTypes.[Acceptance]) Then
                                .ErrorText += vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                .CountOfErrors += 1
                            Else
                                .WarningText += vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                .CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next

                ' Nonmotorists are optional on the crash, so a Nothing collection skips this half;
                ' the checks mirror the motorist loop but read NonmotoristPersonalInformation.
                If c.Nonmotorist IsNot Nothing Then
                    For Each nm As typeNonmotorist In c.Nonmotorist
                        If (If((nm Is Nothing OrElse nm.NonmotoristPersonalInformation.AlcoholTest Is Nothing OrElse nm.NonmotoristPersonalInformation.AlcoholTest.TestStatus Is Nothing), False, nm.NonmotoristPersonalInformation.AlcoholTest.TestStatus = typePersonAlcoholTestTestStatus.TestGiven OrElse nm.NonmotoristPersonalInformation.AlcoholTest.TestStatus = typePersonAlcoholTestTestStatus.TestRefused)) Then
                            BlnErrTemp2 = IIf(nm.NonmotoristPersonalInformation.AlcoholTest.TypeOfTest IsNot Nothing, nm.NonmotoristPersonalInformation.AlcoholTest.TypeOfTest, 88) = 88
                            If (BlnErrTemp2) Then
                                ErrLocation = "PersonID " & nm.NonmotoristPersonalInformation.PersonID
                                If (r.RuleType = ValidationRule.RuleTypes.[Acceptance]) Then
                                    .ErrorText += vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                    .CountOfErrors += 1
                                Else
                                    .WarningText += vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                    .CountOfWarnings += 1
                                End If
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                ' Any exception from the scan is handed to ThrowValidatorException. VRes is
                ' returned only if that call returns normally, and it then holds whatever was
                ' accumulated before the failure.
                ThrowValidatorException(ex)
            End Try
        End With
        Return VRes
    End Function

    ''' <summary>
    ''' Converse of rule 042: a person whose alcohol TypeOfTest is present and not 88 must have
    ''' TestStatus TestGiven or TestRefused, otherwise one message is added for that person.
    ''' </summary>
    Private Function ApplyValidationRule043(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim ErrLocation As String = String.Empty
        Dim BlnErr As Boolean = False
        Dim BlnErrTemp As Boolean = False
        Dim BlnErrTemp2 As Boolean = False
        Dim iCode As Integer = -1
        Dim intNotDetermined As Integer = -1
        Dim intTestResult As Integer = -1

        Dim VRes As New EditRuleValidationResults
        With VRes
            .ErrorText = String.Empty
            .WarningText = String.Empty

            Try
                Dim motorists As typeMotorist() = GetMotorists(c)
                For Each m As typeMotorist In motorists
                    ' Here the gate is the test type. A missing AlcoholTest, a missing TypeOfTest
                    ' or a type of 88 skips the person entirely.
                    If (If((m Is Nothing OrElse m.MotoristPersonalInformation.AlcoholTest Is Nothing OrElse m.MotoristPersonalInformation.AlcoholTest.TypeOfTest Is Nothing), False, m.MotoristPersonalInformation.AlcoholTest.TypeOfTest <> 88)) Then
                        ' A missing status becomes -1, which equals neither allowed status, so it
                        ' is reported. For example, TypeOfTest 2 with TestStatus Nothing gives -1
                        ' and a report, while TestStatus TestGiven gives none.
                        intTestResult = IIf(m.MotoristPersonalInformation.AlcoholTest.TestStatus IsNot Nothing, m.MotoristPersonalInformation.AlcoholTest.TestStatus, -1)
                        BlnErrTemp2 = intTestResult <> typePersonAlcoholTestTestStatus.TestGiven AndAlso intTestResult <> typePersonAlcoholTestTestStatus.TestRefused
                        If (BlnErrTemp2) Then
                            ErrLocation = "PersonID " & m.MotoristPersonalInformation.PersonID
                            If (r.RuleType = ValidationRule.RuleTypes.[Acceptance]) Then
                                .ErrorText += vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                .CountOfErrors += 1
                            Else
                                .WarningText += vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                .CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next

                If c.Nonmotorist IsNot Nothing Then
                    For Each nm As typeNonmotorist In c.Nonmotorist
                        If (If((nm Is Nothing OrElse nm.NonmotoristPersonalInformation.AlcoholTest Is Nothing OrElse nm.NonmotoristPersonalInformation.AlcoholTest.TypeOfTest Is Nothing), False, nm.NonmotoristPersonalInformation.AlcoholTest.TypeOfTest <> 88)) Then
                            intTestResult = IIf(nm.NonmotoristPersonalInformation.AlcoholTest.TestStatus IsNot Nothing, nm.NonmotoristPersonalInformation.AlcoholTest.TestStatus, -1)
                            BlnErrTemp2 = intTestResult <> typePersonAlcoholTestTestStatus.TestGiven AndAlso intTestResult <> typePersonAlcoholTestTestStatus.TestRefused
                            If (BlnErrTemp2) Then
                                ErrLocation = "PersonID " & nm.NonmotoristPersonalInformation.PersonID
                                If (r.RuleType = ValidationRule.RuleTypes.[Acceptance]) Then
                                    .ErrorText += vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                    .CountOfErrors += 1
                                Else
                                    .WarningText += vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                    .CountOfWarnings += 1
                                End If
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                ThrowValidatorException(ex)
            End Try
        End With
        Return VRes
    End Function

    ''' <summary>
    ''' Drug-test counterpart of rule 042, but only TestStatus TestGiven triggers the check; a
    ''' refused drug test with a missing or 88 TypeOfTest is not reported.
    ''' </summary>
    Private Function ApplyValidationRule044(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim ErrLocation As String = String.Empty
        Dim BlnErr As Boolean = False
        Dim BlnErrTemp As Boolean = False
        Dim BlnErrTemp2 As Boolean = False
        Dim iCode As Integer = -1
        Dim intNotDetermined As Integer = -1

        Dim VRes As New EditRuleValidationResults
        With VRes
            .ErrorText = String.Empty
            .WarningText = String.Empty

            Try
                Dim motorists As typeMotorist() = GetMotorists(c)
                For Each m As typeMotorist In motorists
                    If (If((m Is Nothing OrElse m.MotoristPersonalInformation.DrugTest Is Nothing OrElse m.MotoristPersonalInformation.DrugTest.TestStatus Is Nothing), False, m.MotoristPersonalInformation.DrugTest.TestStatus = typePersonDrugTestTestStatus.TestGiven)) Then
                        ' Uses the same substitution as the alcohol rule: a missing TypeOfTest
                        ' counts as 88 and is reported.
                        BlnErrTemp2 = IIf(m.MotoristPersonalInformation.DrugTest.TypeOfTest IsNot Nothing, m.MotoristPersonalInformation.DrugTest.TypeOfTest, 88) = 88
                        If (BlnErrTemp2) Then
                            ErrLocation = "PersonID " & m.MotoristPersonalInformation.PersonID
                            If (r.RuleType = ValidationRule.RuleTypes.[Acceptance]) Then
                                .ErrorText += vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                .CountOfErrors += 1
                            Else
                                .WarningText += vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                .CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next

                If c.Nonmotorist IsNot Nothing Then
                    For Each nm As typeNonmotorist In c.Nonmotorist
                        ' Nonmotorists use the same TestGiven-only gate, so both kinds of person
                        ' are treated alike.
                        If (If((nm Is Nothing OrElse nm.NonmotoristPersonalInformation.DrugTest Is Nothing OrElse nm.NonmotoristPersonalInformation.DrugTest.TestStatus Is Nothing), False, nm.NonmotoristPersonalInformation.DrugTest.TestStatus = typePersonDrugTestTestStatus.TestGiven)) Then
                            BlnErrTemp2 = IIf(nm.NonmotoristPersonalInformation.DrugTest.TypeOfTest IsNot Nothing, nm.NonmotoristPersonalInformation.DrugTest.TypeOfTest, 88) = 88
                            If (BlnErrTemp2) Then
                                ErrLocation = "PersonID " & nm.NonmotoristPersonalInformation.PersonID
                                If (r.RuleType = ValidationRule.RuleTypes.[Acceptance]) Then
                                    .ErrorText += vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                    .CountOfErrors += 1
                                Else
                                    .WarningText += vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                    .CountOfWarnings += 1
                                End If
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                ThrowValidatorException(ex)
            End Try
        End With
        Return VRes
    End Function

    ''' <summary>
    ''' Drug-test counterpart of rule 043: a DrugTest TypeOfTest that is present and not 88 requires
    ''' status TestGiven or TestRefused. Unlike in rule 044, TestRefused counts here.
    ''' </summary>
    Private Function ApplyValidationRule045(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim ErrLocation As String = String.Empty
        Dim BlnErr As Boolean = False
        Dim BlnErrTemp As Boolean = False
        Dim BlnErrTemp2 As Boolean = False
        Dim iCode As Integer = -1
        Dim intNotDetermined As Integer = -1
        Dim intTestResult As Integer = -1

        Dim VRes As New EditRuleValidationResults
        With VRes
            .ErrorText = String.Empty
            .WarningText = String.Empty

            Try
                Dim motorists As typeMotorist() = GetMotorists(c)
                For Each m As typeMotorist In motorists
                    If (If((m Is Nothing OrElse m.MotoristPersonalInformation.DrugTest Is Nothing OrElse m.MotoristPersonalInformation.DrugTest.TypeOfTest Is Nothing), False, m.MotoristPersonalInformation.DrugTest.TypeOfTest <> 88)) Then
                        ' A missing status becomes -1 and is therefore reported, exactly as in
                        ' rule 043.
                        intTestResult = IIf(m.MotoristPersonalInformation.DrugTest.TestStatus IsNot Nothing, m.MotoristPersonalInformation.DrugTest.TestStatus, -1)
                        BlnErrTemp2 = intTestResult <> typePersonDrugTestTestStatus.TestGiven AndAlso intTestResult <> typePersonDrugTestTestStatus.TestRefused
                        If (BlnErrTemp2) Then
                            ErrLocation = "PersonID " & m.MotoristPersonalInformation.PersonID
                            If (r.RuleType = ValidationRule.RuleTypes.[Acceptance]) Then
                                .ErrorText += vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                .CountOfErrors += 1
                            Else
                                .WarningText += vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                .CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next

                If c.Nonmotorist IsNot Nothing Then
                    For Each nm As typeNonmotorist In c.Nonmotorist
                        If (If((nm Is Nothing OrElse nm.NonmotoristPersonalInformation.DrugTest Is Nothing OrElse nm.NonmotoristPersonalInformation.DrugTest.TypeOfTest Is Nothing), False, nm.NonmotoristPersonalInformation.DrugTest.TypeOfTest <> 88)) Then
                            intTestResult = IIf(nm.NonmotoristPersonalInformation.DrugTest.TestStatus IsNot Nothing, nm.NonmotoristPersonalInformation.DrugTest.TestStatus, -1)
                            BlnErrTemp2 = intTestResult <> typePersonDrugTestTestStatus.TestGiven AndAlso intTestResult <> typePersonDrugTestTestStatus.TestRefused
                            If (BlnErrTemp2) Then
                                ErrLocation = "PersonID " & nm.NonmotoristPersonalInformation.PersonID
                                If (r.RuleType = ValidationRule.RuleTypes.[Acceptance]) Then
                                    .ErrorText += vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                    .CountOfErrors += 1
                                Else
                                    .WarningText += vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                    .CountOfWarnings += 1
                                End If
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                ThrowValidatorException(ex)
            End Try
        End With
        Return VRes
    End Function

    ''' <summary>
    ''' Checks only motorists who are drivers with a non-bus seating position; nonmotorists are not
    ''' examined. A position is accepted when its reduced text is two characters beginning with "1",
    ''' or is 88, 99, Unknown or NotApplicable.
    ''' </summary>
    Private Function ApplyValidationRule046(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim BlnErr As Boolean = False
        Dim ErrLocation As String = String.Empty
        Dim BlnErrTemp As Boolean = False
        Dim BlnErrTemp2 As Boolean = False
        Dim BlnErrTemp3 As Boolean = False
        Dim strPos As String
        Dim iCode As Integer = -1

        Dim VRes As New EditRuleValidationResults
        With VRes
            .ErrorText = String.Empty
            .WarningText = String.Empty

            Try
                Dim motorists As typeMotorist() = GetMotorists(c)
                For Each m As typeMotorist In motorists
                    ' AndAlso short-circuits, so the TypeOf test runs only on a non-null Item.
                    ' Drivers with a bus seating position, or with none at all, are skipped.
                    If (m IsNot Nothing AndAlso m.MotoristPersonalInformation.PersonType = typePersonPersonType.Driver AndAlso m.SeatingPosition.Item IsNot Nothing AndAlso TypeOf m.SeatingPosition.Item Is typeMotoristSeatingPositionNonBusSeatingPosition) Then
                        ' Reduces the position to the enum value's name, trimmed, lower-cased and
                        ' with "item" removed. For example, a member named Item11 becomes "11" and
                        ' passes, while Item21 becomes "21", which has two characters but does not
                        ' start with "1", so it is reported.
                        strPos = m.SeatingPosition.Item.ToString().Trim.ToLower.Replace("item", "")
                        ' Because strPos is already lower case, the Unknown and NotApplicable
                        ' exemptions depend on OrdinalIgnoreCase; "88" and "99" match only when
                        ' the name reduces to exactly those digits. A three-character result such
                        ' as "101" fails the length test and is reported.
                        BlnErrTemp3 = ((strPos.Length <> 2 OrElse Not strPos.StartsWith("1")) AndAlso
                                        (strPos <> "88" AndAlso strPos <> "99" AndAlso Not strPos.Equals("Unknown", StringComparison.OrdinalIgnoreCase)) AndAlso
                                        Not strPos.Equals("NotApplicable", StringComparison.OrdinalIgnoreCase))
                        If (BlnErrTemp3) Then
                            ErrLocation = "PersonID " & m.MotoristPersonalInformation.PersonID
                            If (r.RuleType = ValidationRule.RuleTypes.[Acceptance]) Then
                                .ErrorText += vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                .CountOfErrors += 1
                            Else
                                .WarningText += vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                .CountOfWarnings += 1
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                ThrowValidatorException(ex)
            End Try
        End With
        Return VRes
    End Function

    ''' <summary>
    ''' Reports PersonIDs shared by more than one motorist, nonmotorist or witness anywhere in the
    ''' crash.
    ''' </summary>
    Private Function ApplyValidationRule047(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim ErrLocation As String = String.Empty

        Dim iCount As Integer = 0
        ' aPIDs has indexes 0 to 200, which is room for 201 people, and slots never filled stay 0.
        ' A 202nd non-null person would index past the end and raise an exception that reaches the
        ' Catch.
        Dim aPIDs(200) As Integer

        Dim VRes As New EditRuleValidationResults
        With VRes
            .ErrorText = String.Empty
            .WarningText = String.Empty

            .ErrorText = String.Empty
            .WarningText = String.Empty
            Try
                Dim motorists As typeMotorist() = GetMotorists(c)
                For Each m As typeMotorist In motorists
                    If (m IsNot Nothing) Then
                        ' iCount is incremented before storing, so iCount - 1 is the next free
                        ' slot and iCount ends as the number of people stored. A person that is
                        ' Nothing takes no slot.
                        iCount += 1
                        aPIDs(iCount - 1) = m.MotoristPersonalInformation.PersonID
                    End If
                Next
                If (c.Nonmotorist IsNot Nothing) Then
                    For Each nm As typeNonmotorist In c.Nonmotorist
                        If (nm IsNot Nothing) Then
                            iCount += 1
                            aPIDs(iCount - 1) = nm.NonmotoristPersonalInformation.PersonID
                        End If
                    Next
                End If
                ' Witnesses share the same array, so a witness and a motorist with the same ID
                ' count as a duplicate.
                If (c.Witness IsNot Nothing) Then
                    For Each w As typeWitness In c.Witness
                        If (w IsNot Nothing) Then
                            iCount += 1
                            aPIDs(iCount - 1) = w.WitnessPersonalInformation.PersonID
                        End If
                    Next
                End If

                ' Every pair i < j of the 201 slots is compared, including empty ones. The > 0
                ' test drops empty slots and non-positive IDs, and ID 88 is exempt from the
                ' duplicate check.
                For i As Integer = 0 To 199
                    For j As Integer = i + 1 To 200
                        ' One message is added per matching pair, not per repeated ID. For
                        ' example, IDs 4, 7, 4 give one report for PersonID 4, while three people
                        ' with ID 4 form three pairs and so produce three reports.
                        If (aPIDs(i) = aPIDs(j) AndAlso aPIDs(i) > 0 AndAlso aPIDs(i) <> 88) Then
                            ErrLocation = "PersonID " & aPIDs(i).ToString()
                            If (r.RuleType = ValidationRule.RuleTypes.[Acceptance]) Then
                                .ErrorText += vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                .CountOfErrors += 1
                            Else
                                .WarningText += vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                                .CountOfWarnings += 1
                            End If
                        End If
                    Next
                Next
            Catch ex As Exception
                ThrowValidatorException(ex)
            End Try
        End With
        Return VRes
    End Function

    ''' <summary>
    ''' Reports vehicle unit numbers used by more than one motor vehicle, commercial vehicle or
    ''' bicycle in the crash.
    ''' </summary>
    Private Function ApplyValidationRule048(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
        Dim ErrLocation As String = String.Empty
        ' aIDs counts occurrences per unit number and is indexed directly by UnitNumber from 0 to
        ' 100. A unit number outside that range raises an exception that reaches the Catch.
        Dim aIDs(100) As Integer
        Dim UnitNum As Integer

        Dim VRes As New EditRuleValidationResults
        With VRes
            .ErrorText = String.Empty
            .WarningText = String.Empty

            .ErrorText = String.Empty
            .WarningText = String.Empty
            Try
                ' Sets all 101 counters to zero before counting, although a newly created Integer
                ' array already starts at zero.
                For i As Integer = 0 To 100
                    aIDs(i) = 0
                Next

                If (c.MotorVehicle IsNot Nothing) Then
                    For Each v As typeMotorVehicle In c.MotorVehicle
                        If (v IsNot Nothing) Then
                            ' For motor and commercial vehicles the unit number is read through
                            ' VehicleInformation; bicycles, of type typeVehicle, expose it
                            ' directly below.
                            UnitNum = v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            aIDs(UnitNum) += 1
                        End If
                    Next
                End If

                If (c.CommercialVehicle IsNot Nothing) Then
                    ' Commercial vehicles are iterated as typeMotorVehicle and feed the same
                    ' counters, so a commercial vehicle and a motor vehicle with the same unit
                    ' number count as a duplicate.
                    For Each v As typeMotorVehicle In c.CommercialVehicle
                        If (v IsNot Nothing) Then
                            UnitNum = v.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber
                            aIDs(UnitNum) += 1
                        End If
                    Next
                End If

                If (c.Bicycle IsNot Nothing) Then
                    For Each v As typeVehicle In c.Bicycle
                        If (v IsNot Nothing) Then
                            UnitNum = v.VehicleUnitTypeAndNumber.UnitNumber
                            aIDs(UnitNum) += 1
                        End If
                    Next
                End If

                ' Each unit number is reported at most once however many vehicles use it, unlike
                ' rule 047, which reports each pair. For example, two motor vehicles and a bicycle
                ' all numbered 2 give aIDs(2) = 3 and a single "VehicleID 2" message; unit 0 is
                ' counted and reported the same way.
                For i As Integer = 0 To 100
                    If (aIDs(i) > 1) Then
                        ErrLocation = "VehicleID " & i.ToString()
                        If (r.RuleType = ValidationRule.RuleTypes.[Acceptance]) Then
                            .ErrorText += vbCrLf & "* Error (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                            .CountOfErrors += 1
                        Else
                            .WarningText += vbCrLf & "* Warning (Rule " & r.SourceRuleID & " | " & ErrLocation & "): " & r.RuleSummary
                            .CountOfWarnings += 1
                        End If
                    End If
                Next
            Catch ex As Exception
                ThrowValidatorException(ex)
            End Try
        End With
        Return VRes
    End Function
End Class
