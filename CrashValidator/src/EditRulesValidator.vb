' Runs one crash report through a numbered set of edit rules and merges what they find into a
' single result. ApplyValidationRulesToCrashReport first builds a readable case summary of the
' crash and its people, using GetMotorists to gather drivers and passengers. Unless the case is
' flagged as an open fatal, it then gets the rule list from AcquireValidationRules and sends each
' enabled rule, by its ID, to the matching ApplyValidationRuleNNN method. The errors, warnings and
' counts from each rule are appended to one shared result in the order the rules arrive.
' IsPassenger and IsBusPassenger classify a motorist by which crash list holds it, and
' ThrowValidatorException rewraps an exception with the place where it was raised.
Option Explicit On

Imports System.Data.OleDb
Imports System.Linq

Partial Public Class EditRulesValidator

    ''' <summary>
    ''' Crash identifier given at construction. It is 0 when the parameterless constructor is used.
    ''' </summary>
    Private _iCrashID As Integer = 0

    ''' <summary>
    ''' Delegates to New(0) so both constructors share one initialization path, leaving the crash ID
    ''' at 0.
    ''' </summary>
    Public Sub New()
        Me.New(0)
    End Sub

    ''' <summary>
    ''' Stores the caller's crash ID as given, with no range check, so zero or negative values are
    ''' kept unchanged.
    ''' </summary>
    Public Sub New(crashID As Integer)
        _iCrashID = crashID
    End Sub

    ''' <summary>
    ''' Returns a newly built EditRuleValidationResults holding the case summary, the merged error
    ''' and warning texts, and the totals from every rule that ran. When blnOpenFatal is True, only
    ''' the summary is produced and both counts stay at zero. Nothing here catches exceptions, so a
    ''' failure while building the summary or inside a rule reaches the caller instead of a partial
    ''' result.
    ''' </summary>
    Public Function ApplyValidationRulesToCrashReport(ByRef c As CrashesCrash, ByVal blnOpenFatal As Boolean) As EditRuleValidationResults
        Dim results As New EditRuleValidationResults
        Try

            ' Every dotted member inside this block refers to results. The texts and counters are
            ' reset first so that the later string concatenation and the count additions start
            ' from empty strings and zero.
            With results
                .ErrorText = String.Empty
                .WarningText = String.Empty
                .CountOfErrors = 0
                .CountOfWarnings = 0
                .CaseSummaryText = String.Empty
                ' This Try has no Catch and an empty Finally. If any part of the summary path is
                ' missing, for example a null CaseSummary, the exception leaves the whole method
                ' and the rules below never run.
                Try
                    ' Builds the header line in the form "Agency: <source>   Case: <identifier>
                    ' Town: <name> (<town ID>)    Crash Severity: <severity>   Trafficway
                    ' Ownership: <value>". CStr turns the town ID and the ownership value into
                    ' their text form.
                    .CaseSummaryText = "Agency: " &
                    c.CaseSummary.LawEnforcementSummary.SourceOfInformation &
                    "   Case: " &
                    c.CaseSummary.CrashSummary.CaseIdentifier &
                    "   Town: " &
                    c.CaseSummary.CrashSummary.CrashTownName.ToString() &
                    " (" & CStr(c.CaseSummary.CrashSummary.CrashTownID) &
                    ")    Crash Severity: " &
                    c.CaseSummary.CrashSummary.CrashSeverity.ToString() &
                    "   Trafficway Ownership: " &
                    CStr(c.CaseSummary.CrashSummary.CrashClassification.TrafficwayOwnershipType.Value)

                    ' GetMotorists returns an array even when no one qualifies, so Length is
                    ' always readable. The count leaves out null entries and those dropped by the
                    ' PersonID filter, which keeps it equal to the number of motorist lines
                    ' written next.
                    Dim motorist() As typeMotorist = GetMotorists(c)
                    .CaseSummaryText = .CaseSummaryText & ControlChars.NewLine &
                    "  Motorist Count: " &
                    motorist.Length.ToString()
                    For Each x As typeMotorist In motorist
                        ' Writes one line per motorist, indented four spaces, with its fields
                        ' separated by "|". PersonType is cast to Integer so the numeric code is
                        ' printed rather than a name.
                        .CaseSummaryText = .CaseSummaryText & ControlChars.NewLine &
                        "    " & "PersonID: " &
                        x.MotoristPersonalInformation.PersonID & "|" &
                        "PersonTypeID: " & CType(x.MotoristPersonalInformation.PersonType, Integer).ToString & "|" &
                        "Name: " &
                        x.MotoristPersonalInformation.NameOfPerson
                    Next
                    ' This count covers only the entries the loop below writes, so it matches
                    ' the number of nonmotorist lines.
                    .CaseSummaryText = .CaseSummaryText & ControlChars.NewLine &
                    "  Nonmotorist Count: " &
                    If(c.Nonmotorist Is Nothing, 0, c.Nonmotorist.Count(Function(n) n IsNot Nothing AndAlso n.NonmotoristPersonalInformation IsNot Nothing)).ToString()
                    ' The nonmotorist collection can be Nothing. This guard skips the loop in that
                    ' case, because For Each over Nothing would throw.
                    If Not c.Nonmotorist Is Nothing Then
                        For Each y As typeNonmotorist In c.Nonmotorist
                            ' Skips null entries and entries without personal information, using
                            ' the same filter as the count above so the count and the lines agree.
                            If Not y Is Nothing AndAlso Not y.NonmotoristPersonalInformation Is Nothing Then
                                .CaseSummaryText = .CaseSummaryText & ControlChars.NewLine &
                                "    " & "PersonID: " &
                                y.NonmotoristPersonalInformation.PersonID & "|" &
                                "PersonTypeID: " & CType(y.NonmotoristPersonalInformation.PersonType, Integer).ToString & "|" &
                                "Name: " &
                                y.NonmotoristPersonalInformation.NameOfPerson
                            End If
                        Next
                    End If

                    ' Debug.WriteLine is compiled only when DEBUG is defined, so release builds
                    ' print nothing. The summary is still returned in results either way.
                    Debug.WriteLine(.CaseSummaryText)
                Finally

                End Try

                ' Rules run only when the case is not an open fatal. Otherwise a note is added to
                ' the summary and the error and warning fields keep their zeroed starting values.
                If blnOpenFatal = False Then
                    ' For Each casts each item of the Collection to ValidationRule, so an item of
                    ' any other type raises InvalidCastException. The collection's order sets the
                    ' order in which rule messages are appended.
                    Dim validationRules As Collection = AcquireValidationRules()
                    For Each r As ValidationRule In validationRules
                        ' A fresh result is created for each rule, with empty texts and zero
                        ' counts. A rule that is disabled, or whose ID has no branch below,
                        ' therefore adds nothing when it is merged in the Finally.
                        Dim singleRuleResults As New EditRuleValidationResults
                        With singleRuleResults
                            .ErrorText = String.Empty
                            .WarningText = String.Empty
                            .CountOfErrors = 0
                            .CountOfWarnings = 0
                        End With
                        ' Try/Finally without Catch means the merge below still runs if a rule
                        ' throws. Because the assignment never completed, it merges the
                        ' initialized empty result, and then the exception propagates and stops
                        ' every remaining rule.
                        Try
                            ' A rule method runs only when the ID matches and Enabled is True.
                            ' Each ID from 1 to 145 maps to exactly one method, so at most one
                            ' method runs per entry. The same ID listed twice in the collection
                            ' runs twice, and its messages and counts appear twice.
                            If r.RuleID = 1 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule001(c, r)
                            ElseIf r.RuleID = 2 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule002(c, r)
                            ElseIf r.RuleID = 3 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule003(c, r)
                            ElseIf r.RuleID = 4 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule004(c, r)
                            ElseIf r.RuleID = 5 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule005(c, r)
                            ElseIf r.RuleID = 6 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule006(c, r)
                            ElseIf r.RuleID = 7 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule007(c, r)
                            ElseIf r.RuleID = 8 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule008(c, r)
                            ElseIf r.RuleID = 9 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule009(c, r)
                            ElseIf r.RuleID = 10 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule010(c, r)
                            ElseIf r.RuleID = 11 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule011(c, r)
                            ElseIf r.RuleID = 12 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule012(c, r)
                            ElseIf r.RuleID = 13 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule013(c, r)
                            ElseIf r.RuleID = 14 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule014(c, r)
                            ElseIf r.RuleID = 15 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule015(c, r)
                            ElseIf r.RuleID = 16 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule016(c, r)
                            ElseIf r.RuleID = 17 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule017(c, r)
                            ElseIf r.RuleID = 18 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule018(c, r)
                            ElseIf r.RuleID = 19 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule019(c, r)
                            ElseIf r.RuleID = 20 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule020(c, r)
                            ElseIf r.RuleID = 21 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule021(c, r)
                            ElseIf r.RuleID = 22 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule022(c, r)
                            ElseIf r.RuleID = 23 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule023(c, r)
                            ElseIf r.RuleID = 24 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule024(c, r)
                            ElseIf r.RuleID = 25 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule025(c, r)
                            ElseIf r.RuleID = 26 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule026(c, r)
                            ElseIf r.RuleID = 27 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule027(c, r)
                            ElseIf r.RuleID = 28 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule028(c, r)
                            ElseIf r.RuleID = 29 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule029(c, r)
                            ElseIf r.RuleID = 30 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule030(c, r)
                            ElseIf r.RuleID = 31 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule031(c, r)
                            ElseIf r.RuleID = 32 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule032(c, r)
                            ElseIf r.RuleID = 33 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule033(c, r)
                            ElseIf r.RuleID = 34 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule034(c, r)
                            ElseIf r.RuleID = 35 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule035(c, r)
                            ElseIf r.RuleID = 36 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule036(c, r)
                            ElseIf r.RuleID = 37 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule037(c, r)
                            ElseIf r.RuleID = 38 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule038(c, r)
                            ElseIf r.RuleID = 39 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule039(c, r)
                            ElseIf r.RuleID = 40 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule040(c, r)
                            ElseIf r.RuleID = 41 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule041(c, r)
                            ElseIf r.RuleID = 42 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule042(c, r)
                            ElseIf r.RuleID = 43 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule043(c, r)
                            ElseIf r.RuleID = 44 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule044(c, r)
                            ElseIf r.RuleID = 45 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule045(c, r)
                            ElseIf r.RuleID = 46 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule046(c, r)
                            ElseIf r.RuleID = 47 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule047(c, r)
                            ElseIf r.RuleID = 48 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule048(c, r)
                            ElseIf r.RuleID = 49 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule049(c, r)
                            ElseIf r.RuleID = 50 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule050(c, r)
                            ElseIf r.RuleID = 51 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule051(c, r)
                            ElseIf r.RuleID = 52 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule052(c, r)
                            ElseIf r.RuleID = 53 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule053(c, r)
                            ElseIf r.RuleID = 54 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule054(c, r)
                            ElseIf r.RuleID = 55 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule055(c, r)
                            ElseIf r.RuleID = 56 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule056(c, r)
                            ElseIf r.RuleID = 57 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule057(c, r)
                            ElseIf r.RuleID = 58 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule058(c, r)
                            ElseIf r.RuleID = 59 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule059(c, r)
                            ElseIf r.RuleID = 60 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule060(c, r)
                            ElseIf r.RuleID = 61 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule061(c, r)
                            ElseIf r.RuleID = 62 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule062(c, r)
                            ElseIf r.RuleID = 63 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule063(c, r)
                            ElseIf r.RuleID = 64 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule064(c, r)
                            ElseIf r.RuleID = 65 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule065(c, r)
                            ElseIf r.RuleID = 66 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule066(c, r)
                            ElseIf r.RuleID = 67 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule067(c, r)
                            ElseIf r.RuleID = 68 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule068(c, r)
                            ElseIf r.RuleID = 69 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule069(c, r)
                            ElseIf r.RuleID = 70 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule070(c, r)
                            ElseIf r.RuleID = 71 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule071(c, r)
                            ElseIf r.RuleID = 72 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule072(c, r)
                            ElseIf r.RuleID = 73 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule073(c, r)
                            ElseIf r.RuleID = 74 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule074(c, r)
                            ElseIf r.RuleID = 75 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule075(c, r)
                            ElseIf r.RuleID = 76 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule076(c, r)
                            ElseIf r.RuleID = 77 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule077(c, r)
                            ElseIf r.RuleID = 78 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule078(c, r)
                            ElseIf r.RuleID = 79 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule079(c, r)
                            ElseIf r.RuleID = 80 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule080(c, r)
                            ElseIf r.RuleID = 81 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule081(c, r)
                            ElseIf r.RuleID = 82 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule082(c, r)
                            ElseIf r.RuleID = 83 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule083(c, r)
                            ElseIf r.RuleID = 84 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule084(c, r)
                            ElseIf r.RuleID = 85 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule085(c, r)
                            ElseIf r.RuleID = 86 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule086(c, r)
                            ElseIf r.RuleID = 87 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule087(c, r)
                            ElseIf r.RuleID = 88 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule088(c, r)
                            ElseIf r.RuleID = 89 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule089(c, r)
                            ElseIf r.RuleID = 90 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule090(c, r)
                            ElseIf r.RuleID = 91 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule091(c, r)
                            ElseIf r.RuleID = 92 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule092(c, r)
                            ElseIf r.RuleID = 93 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule093(c, r)
                            ElseIf r.RuleID = 94 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule094(c, r)
                            ElseIf r.RuleID = 95 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule095(c, r)
                            ElseIf r.RuleID = 96 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule096(c, r)
                            ElseIf r.RuleID = 97 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule097(c, r)
                            ElseIf r.RuleID = 98 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule098(c, r)
                            ElseIf r.RuleID = 99 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule099(c, r)
                            ElseIf r.RuleID = 100 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule100(c, r)
                            ElseIf r.RuleID = 101 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule101(c, r)
                            ElseIf r.RuleID = 102 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule102(c, r)
                            ElseIf r.RuleID = 103 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule103(c, r)
                            ElseIf r.RuleID = 104 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule104(c, r)
                            ElseIf r.RuleID = 105 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule105(c, r)
                            ElseIf r.RuleID = 106 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule106(c, r)
                            ElseIf r.RuleID = 107 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule107(c, r)
                            ElseIf r.RuleID = 108 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule108(c, r)
                            ElseIf r.RuleID = 109 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule109(c, r)
                            ElseIf r.RuleID = 110 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule110(c, r)
                            ElseIf r.RuleID = 111 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule111(c, r)
                            ElseIf r.RuleID = 112 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule112(c, r)
                            ElseIf r.RuleID = 113 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule113(c, r)
                            ElseIf r.RuleID = 114 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule114(c, r)
                            ElseIf r.RuleID = 115 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule115(c, r)
                            ElseIf r.RuleID = 116 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule116(c, r)
                            ElseIf r.RuleID = 117 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule117(c, r)
                            ElseIf r.RuleID = 118 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule118(c, r)
                            ElseIf r.RuleID = 119 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule119(c, r)
                            ElseIf r.RuleID = 120 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule120(c, r)
                            ElseIf r.RuleID = 121 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule121(c, r)
                            ElseIf r.RuleID = 122 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule122(c, r)
                            ElseIf r.RuleID = 123 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule123(c, r)
                            ElseIf r.RuleID = 124 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule124(c, r)
                            ElseIf r.RuleID = 125 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule125(c, r)
                            ElseIf r.RuleID = 126 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule126(c, r)
                            ElseIf r.RuleID = 127 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule127(c, r)
                            ElseIf r.RuleID = 128 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule128(c, r)
                            ElseIf r.RuleID = 129 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule129(c, r)
                            ElseIf r.RuleID = 130 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule130(c, r)
                            ElseIf r.RuleID = 131 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule131(c, r)
                            ElseIf r.RuleID = 132 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule132(c, r)
                            ElseIf r.RuleID = 133 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule133(c, r)
                            ElseIf r.RuleID = 134 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule134(c, r)
                            ElseIf r.RuleID = 135 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule135(c, r)
                            ElseIf r.RuleID = 136 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule136(c, r)
                            ElseIf r.RuleID = 137 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule137(c, r)
                            ElseIf r.RuleID = 138 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule138(c, r)
                            ElseIf r.RuleID = 139 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule139(c, r)
                            ElseIf r.RuleID = 140 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule140(c, r)
                            ElseIf r.RuleID = 141 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule141(c, r)
                            ElseIf r.RuleID = 142 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule142(c, r)
                            ElseIf r.RuleID = 143 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule143(c, r)
                            ElseIf r.RuleID = 144 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule144(c, r)
                            ElseIf r.RuleID = 145 AndAlso r.Enabled = True Then
                                singleRuleResults = ApplyValidationRule145(c, r)
                            End If
                        Finally

                            ' The temporary-warning flag is sticky. Once any rule sets it, results
                            ' keeps True for the rest of the loop, and nothing here resets it to
                            ' False.
                            If singleRuleResults.HasTemporaryWarning = True Then
                                .HasTemporaryWarning = True
                            End If
                            ' Null and empty texts are skipped. Non-empty texts are appended
                            ' directly with no separator, so any line break between messages must
                            ' come from the rule's own text.
                            If Not singleRuleResults.ErrorText Is Nothing Then
                                If singleRuleResults.ErrorText.Length > 0 Then
                                    .ErrorText = .ErrorText & singleRuleResults.ErrorText
                                End If
                            End If
                            ' Counts are added whether or not the rule gave text, so a rule can
                            ' raise the total without adding a message. For example, rules
                            ' reporting 1 and 2 errors leave CountOfErrors at 3.
                            .CountOfErrors = .CountOfErrors + singleRuleResults.CountOfErrors
                            If Not singleRuleResults.WarningText Is Nothing Then
                                If singleRuleResults.WarningText.Length > 0 Then
                                    .WarningText = .WarningText & singleRuleResults.WarningText
                                End If
                            End If
                            ' Warnings are totalled the same way as errors. For example, rules
                            ' reporting 2, 0 and 1 warnings give CountOfWarnings of 3.
                            .CountOfWarnings = .CountOfWarnings + singleRuleResults.CountOfWarnings
                        End Try

                    Next
                Else
                    ' No rule is looked up or executed on this path, so ErrorText and WarningText
                    ' remain empty and both counts remain zero.
                    .CaseSummaryText = .CaseSummaryText & ControlChars.NewLine &
                    "  Skipping validation for open fatal case."
                End If


            End With

            ' The outer Try has no Catch, so reaching this Return means the summary and every
            ' dispatched rule completed without throwing.
            Return results
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Collects drivers, then passengers, then bus passengers, each group in its original order. It
    ''' skips null entries, entries without personal information, and any whose PersonID equals 88.
    ''' For example, drivers {A, B with PersonID 88}, passengers {C} and no bus passengers give {A,
    ''' C}.
    ''' </summary>
    Private Function GetMotorists(ByRef c As CrashesCrash) As typeMotorist()
        Dim lst As New List(Of typeMotorist)()
        ' Each of the three lists is checked for Nothing on its own, so a missing list contributes
        ' no one instead of throwing.
        If Not c.Driver Is Nothing Then
            For Each t As typeMotorist In c.Driver
                If Not t Is Nothing AndAlso
                    Not t.MotoristPersonalInformation Is Nothing AndAlso
                    Not t.MotoristPersonalInformation.PersonID = 88 Then
                    lst.Add(t)
                End If
            Next
        End If
        If Not c.Passenger Is Nothing Then
            For Each t As typeMotorist In c.Passenger
                If Not t Is Nothing AndAlso
                    Not t.MotoristPersonalInformation Is Nothing AndAlso
                    Not t.MotoristPersonalInformation.PersonID = 88 Then
                    lst.Add(t)
                End If
            Next
        End If
        If Not c.BusPassenger Is Nothing Then
            For Each t As typeMotorist In c.BusPassenger
                If Not t Is Nothing AndAlso
                    Not t.MotoristPersonalInformation Is Nothing AndAlso
                    Not t.MotoristPersonalInformation.PersonID = 88 Then
                    lst.Add(t)
                End If
            Next
        End If
        ' Returns a new array that is empty when nothing qualifies and is never Nothing, which
        ' lets callers read Length without a null check.
        Return lst.ToArray
    End Function

    ''' <summary>
    ''' Returns True only when this motorist is found in the crash's Passenger list. It returns
    ''' False when the list is Nothing or when the motorist sits only in Driver or BusPassenger.
    ''' Matching uses the default equality of typeMotorist, which is reference identity unless that
    ''' type overrides Equals.
    ''' </summary>
    Private Function IsPassenger(ByRef crash As CrashesCrash, ByRef motorist As typeMotorist) As Boolean
        Dim blnIsPassenger As Boolean = False
        If Not crash.Passenger Is Nothing Then
            If crash.Passenger.Contains(motorist) Then
                blnIsPassenger = True
            End If
        End If
        Return blnIsPassenger
    End Function

    ''' <summary>
    ''' Works the same way as IsPassenger but checks BusPassenger. The two checks are independent,
    ''' so a motorist present in both lists makes both return True.
    ''' </summary>
    Private Function IsBusPassenger(ByRef crash As CrashesCrash, ByRef motorist As typeMotorist) As Boolean
        Dim blnIsPassenger As Boolean = False
        If Not crash.BusPassenger Is Nothing Then
            If crash.BusPassenger.Contains(motorist) Then
                blnIsPassenger = True
            End If
        End If
        Return blnIsPassenger
    End Function

    ''' <summary>
    ''' Always throws. It replaces the incoming exception with one whose message names the method
    ''' and source location where the original was raised, followed by the original message.
    ''' </summary>
    Private Sub ThrowValidatorException(ByVal ex As Exception)
        ' Passing True asks the stack trace to include file information. Without debug symbols,
        ' the location reads as 0.
        Dim st As New StackTrace(ex, True)
        ' Frame 0 of an exception's trace is the method where it was thrown. The exception must
        ' therefore already have been thrown so that this frame exists.
        Dim sf As StackFrame = st.GetFrame(0)
        Dim methodName As String = sf.GetMethod().Name
        Dim lineNumber As Integer = sf.GetFileLineNumber()
        Dim s As String = String.Format("Exception in {0} at line {1}: {2}", methodName, lineNumber, ex.Message)
        ' The original exception is passed as InnerException, so its type and full stack trace
        ' remain available to whoever catches the new one.
        Throw New Exception(s, ex)
    End Sub

End Class
