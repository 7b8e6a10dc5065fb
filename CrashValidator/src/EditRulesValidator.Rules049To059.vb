' Checks one crash record against edit rules 049 through 059, with one private function per rule,
' each returning its own new EditRuleValidationResults. Every function has the same two stages: a
' first condition decides whether the rule applies to the record, and a second condition decides
' whether the record breaks it. A hit is appended to ErrorText and counted as an error when the
' rule's type is Acceptance; otherwise it goes to WarningText and is counted as a warning. Rules
' 049 to 053 cross-check harmful event, location, weather, surface and month fields, while 054 to
' 059 check that a Daylight or Dawn light condition fits the crash time for the season. Any
' exception is passed to ThrowValidatorException.
Imports System.Xml.Serialization

Partial Public Class EditRulesValidator

   ''' <summary>
   ''' Rule 049 applies when the first harmful event is PedalcycleOrPedalcyclist, and flags the
   ''' record when no nonmotorist is a Bicyclist or OtherCyclist. The crash and rule are taken ByRef
   ''' but are only read here.
   ''' </summary>
   Private Function ApplyValidationRule049(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
      Dim condition1 As Boolean = False
      Dim condition2 As Boolean = False
      Dim result As New EditRuleValidationResults()
      result.ErrorText = String.Empty
      result.WarningText = String.Empty

      Try
         ' When the Nonmotorist collection is Nothing, the whole rule is skipped and no message is
         ' produced.
         If c.Nonmotorist IsNot Nothing Then
            ' A missing FirstHarmfulEvent leaves condition1 False, so the rule does not apply.
            If c.CaseSummary.CrashSummary.FirstHarmfulEvent.HasValue Then condition1 = (c.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = typeCaseSummaryCrashSummaryFirstHarmfulEvent.PedalcycleOrPedalcyclist)
            If condition1 Then
               condition2 = False
               For Each n As typeNonmotorist In c.Nonmotorist
                  If n IsNot Nothing Then
                     ' condition2 is overwritten on each entry, but the loop exits on the first
                     ' match. After the loop it is therefore True exactly when some non-Nothing
                     ' nonmotorist is a cyclist.
                     condition2 = (n.NonmotoristPersonalInformation.PersonType = typePersonPersonType.Bicyclist Or n.NonmotoristPersonalInformation.PersonType = typePersonPersonType.OtherCyclist)
                     If condition2 Then Exit For
                  End If
               Next
               ' An empty collection, or one holding only Nothing entries, leaves condition2
               ' False, so the record is flagged.
               If Not condition2 Then
                  ' Each message starts with vbCrLf, so results joined later put every entry on
                  ' its own line. For example, an Acceptance rule gives a new line followed by "*
                  ' Error (Rule <SourceRuleID>): <RuleSummary>".
                  If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                     result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                     result.CountOfErrors += 1
                  Else
                     result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                     result.CountOfWarnings += 1
                  End If
               End If
            End If
         End If

      Catch ex As Exception
         ThrowValidatorException(ex)
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Rule 050 requires a RailwayVehicle first harmful event to be located at a
   ''' RailwayGradeCrossing.
   ''' </summary>
   Private Function ApplyValidationRule050(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
      Dim condition1 As Boolean = False
      Dim condition2 As Boolean = False
      Dim result As New EditRuleValidationResults()
      result.ErrorText = String.Empty
      result.WarningText = String.Empty

      Try
         If c.CaseSummary.CrashSummary.FirstHarmfulEvent.HasValue Then condition1 = (c.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = typeCaseSummaryCrashSummaryFirstHarmfulEvent.RailwayVehicle)
         If condition1 Then
            condition2 = False
            ' If RelationToJunction is Nothing or has no CrashSpecificLocation, condition2 stays
            ' False. A railway-vehicle crash with no location recorded is therefore flagged, not
            ' skipped.
            If c.CaseSummary.CrashSummary.RelationToJunction IsNot Nothing AndAlso
               c.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation.HasValue Then condition2 = (c.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation.Value = typeCaseSummaryCrashSummaryRelationToJunctionCrashSpecificLocation.RailwayGradeCrossing)
            If Not condition2 Then
               If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                  result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfErrors += 1
               Else
                  result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfWarnings += 1
               End If
            End If
         End If

      Catch ex As Exception
         ThrowValidatorException(ex)
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Rule 051 flags wintry weather (sleet or hail, freezing rain or drizzle, snow, blowing snow)
   ''' recorded for a crash in May through September.
   ''' </summary>
   Private Function ApplyValidationRule051(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
      Dim condition1 As Boolean = False
      Dim condition2 As Boolean = False
      Dim result As New EditRuleValidationResults(), tmpInt As Integer = -1
      result.ErrorText = String.Empty
      result.WarningText = String.Empty

      Try
         ' tmpInt starts at -1 and keeps that value when there is no crash date, so the month test
         ' below fails and the rule does not apply.
         If c.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then tmpInt = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
         ' Months 5 to 9 are May through September. For example, a crash dated in July gives 7, so
         ' condition1 is True.
         condition1 = (tmpInt = 5 Or tmpInt = 6 Or tmpInt = 7 Or tmpInt = 8 Or tmpInt = 9)
         If condition1 Then
            condition2 = False
            ' Unlike rule 049, a missing weather list leaves condition2 False, so nothing is
            ' flagged.
            If c.CaseSummary.CrashSummary.WeatherCondition IsNot Nothing Then
               For Each cond As typeCaseSummaryCrashSummaryWeatherCondition In c.CaseSummary.CrashSummary.WeatherCondition
                  condition2 = (cond = typeCaseSummaryCrashSummaryWeatherCondition.SleetOrHail Or
                                 cond = typeCaseSummaryCrashSummaryWeatherCondition.FreezingRainOrFreezingDrizzle Or
                                 cond = typeCaseSummaryCrashSummaryWeatherCondition.Snow Or
                                 cond = typeCaseSummaryCrashSummaryWeatherCondition.BlowingSnow)
                  ' Stopping at the first wintry entry keeps condition2 True. For example, with
                  ' the list {Rain, Snow} the loop ends on Snow with condition2 True.
                  If condition2 Then Exit For
               Next
            End If
            If condition2 Then
               If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                  result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfErrors += 1
               Else
                  result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfWarnings += 1
               End If
            End If
         End If

      Catch ex As Exception
         ThrowValidatorException(ex)
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Rule 052 flags a Dry traffic surface recorded together with any precipitating weather
   ''' condition.
   ''' </summary>
   Private Function ApplyValidationRule052(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
      Dim condition1 As Boolean = False
      Dim condition2 As Boolean = False
      Dim result As New EditRuleValidationResults(), tmpInt As Integer = -1
      result.ErrorText = String.Empty
      result.WarningText = String.Empty

      Try
         ' The rule applies only when a surface condition is present and equals Dry.
         If c.CaseSummary.CrashSummary.TrafficSurfaceCondition.HasValue Then condition1 = (c.CaseSummary.CrashSummary.TrafficSurfaceCondition.Value = typeCaseSummaryCrashSummaryTrafficSurfaceCondition.Dry)
         If condition1 Then
            condition2 = False
            ' A missing weather list means no precipitation can be found, so the record passes.
            If c.CaseSummary.CrashSummary.WeatherCondition IsNot Nothing Then
               For Each cond As typeCaseSummaryCrashSummaryWeatherCondition In c.CaseSummary.CrashSummary.WeatherCondition
                  condition2 = (cond = typeCaseSummaryCrashSummaryWeatherCondition.Rain Or
                                 cond = typeCaseSummaryCrashSummaryWeatherCondition.SleetOrHail Or
                                 cond = typeCaseSummaryCrashSummaryWeatherCondition.FreezingRainOrFreezingDrizzle Or
                                 cond = typeCaseSummaryCrashSummaryWeatherCondition.Snow Or
                                 cond = typeCaseSummaryCrashSummaryWeatherCondition.BlowingSnow)
                  If condition2 Then Exit For
               Next
            End If
            If condition2 Then
               If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                  result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfErrors += 1
               Else
                  result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfWarnings += 1
               End If
            End If
         End If

      Catch ex As Exception
         ThrowValidatorException(ex)
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Rule 053 flags a crash in May through September whose surface condition has one of a small
   ''' set of underlying integer codes.
   ''' </summary>
   Private Function ApplyValidationRule053(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
      Dim condition1 As Boolean = False
      Dim condition2 As Boolean = False
      Dim result As New EditRuleValidationResults(), tmpInt As Integer = -1
      result.ErrorText = String.Empty
      result.WarningText = String.Empty

      Try
         ' The month falls back to -1 when the date is absent, which switches the rule off.
         If c.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then tmpInt = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
         condition1 = (tmpInt = 5 Or tmpInt = 6 Or tmpInt = 7 Or tmpInt = 8 Or tmpInt = 9)
         If condition1 Then
            condition2 = False
            If c.CaseSummary.CrashSummary.TrafficSurfaceCondition.HasValue Then
               ' tmpInt now holds the surface condition enum's underlying integer instead of the
               ' month. The check compares those raw codes, not named members, so renumbering the
               ' enum would change the outcome.
               tmpInt = CInt(c.CaseSummary.CrashSummary.TrafficSurfaceCondition.Value)
               condition2 = (tmpInt = 3 Or tmpInt = 4 Or tmpInt = 5)
            End If
            ' A missing surface condition leaves condition2 False, so the record is not flagged.
            If condition2 Then
               If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                  result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfErrors += 1
               Else
                  result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfWarnings += 1
               End If
            End If
         End If

      Catch ex As Exception
         ThrowValidatorException(ex)
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Rule 054 flags Daylight in December through February when the crash time is after 6:30 PM or
   ''' before 6:15 AM.
   ''' </summary>
   Private Function ApplyValidationRule054(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
      Dim condition1 As Boolean = False
      Dim condition2 As Boolean = False
      Dim result As New EditRuleValidationResults(), tmpInt As Integer = -1
      result.ErrorText = String.Empty
      result.WarningText = String.Empty

      Try
         ' The month stays -1 without a crash date, which keeps the season test below False.
         If c.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then tmpInt = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
         ' Because of AndAlso, LightCondition.Value is read only when the month matches and
         ' LightCondition has a value. Otherwise condition1 stays False and the rule stays silent.
         condition1 = ((tmpInt = 12 Or tmpInt = 1 Or tmpInt = 2) AndAlso c.CaseSummary.CrashSummary.LightCondition.HasValue AndAlso
                        c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.Daylight)
         If condition1 Then
            condition2 = False
            ' condition1 can be True only after a month was read, and that required
            ' DateAndTimeOfCrash to be non-Nothing, so it is dereferenced here without another
            ' check. A missing CrashTime makes condition2 False. The comparisons are strict, so
            ' 6:30 PM exactly passes and 6:31 PM is flagged.
            condition2 = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue AndAlso ((c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime > #6:30:00 PM#) Or
                           (c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime < #6:15:00 AM#))
            If condition2 Then
               If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                  result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfErrors += 1
               Else
                  result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfWarnings += 1
               End If
            End If
         End If

      Catch ex As Exception
         ThrowValidatorException(ex)
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Rule 055 flags Daylight in March or November when the crash time is after 8:00 PM or before
   ''' 5:30 AM.
   ''' </summary>
   Private Function ApplyValidationRule055(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
      Dim condition1 As Boolean = False
      Dim condition2 As Boolean = False
      Dim result As New EditRuleValidationResults(), tmpInt As Integer = -1
      result.ErrorText = String.Empty
      result.WarningText = String.Empty

      Try
         ' Without a crash date the month stays -1, which the 3-or-11 test never matches.
         If c.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then tmpInt = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
         condition1 = ((tmpInt = 3 Or tmpInt = 11) AndAlso c.CaseSummary.CrashSummary.LightCondition.HasValue AndAlso
                        c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.Daylight)
         If condition1 Then
            condition2 = False
            ' For example, a November Daylight crash at 5:10 AM is before 5:30 AM and is flagged.
            ' At 5:30 AM exactly it passes, because both bounds are strict.
            condition2 = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue AndAlso ((c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime > #8:00:00 PM#) Or
                           (c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime < #5:30:00 AM#))
            If condition2 Then
               If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                  result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfErrors += 1
               Else
                  result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfWarnings += 1
               End If
            End If
         End If

      Catch ex As Exception
         ThrowValidatorException(ex)
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Rule 056 flags Daylight in April through October when the crash time is after 9:15 PM or
   ''' before 5:00 AM.
   ''' </summary>
   Private Function ApplyValidationRule056(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
      Dim condition1 As Boolean = False
      Dim condition2 As Boolean = False
      Dim result As New EditRuleValidationResults(), tmpInt As Integer = -1
      result.ErrorText = String.Empty
      result.WarningText = String.Empty

      Try
         If c.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then tmpInt = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
         ' Together, the month groups of rules 054, 055 and 056 (December to February, March and
         ' November, April to October) cover all twelve months, so each dated Daylight crash that
         ' has a crash time is tested against exactly one time window.
         condition1 = ((tmpInt = 4 Or tmpInt = 5 Or tmpInt = 6 Or tmpInt = 7 Or tmpInt = 8 Or tmpInt = 9 Or tmpInt = 10) AndAlso c.CaseSummary.CrashSummary.LightCondition.HasValue AndAlso
                        c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.Daylight)
         If condition1 Then
            condition2 = False
            ' For example, a June Daylight crash at 9:20 PM is later than 9:15 PM and is flagged,
            ' while 9:15 PM exactly passes.
            condition2 = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue AndAlso ((c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime > #9:15:00 PM#) Or
                           (c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime < #5:00:00 AM#))
            If condition2 Then
               If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                  result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfErrors += 1
               Else
                  result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfWarnings += 1
               End If
            End If
         End If

      Catch ex As Exception
         ThrowValidatorException(ex)
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Rule 057 flags Dawn in December through February when the crash time is before 6:00 AM or
   ''' after 8:00 AM.
   ''' </summary>
   Private Function ApplyValidationRule057(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
      Dim condition1 As Boolean = False
      Dim condition2 As Boolean = False
      Dim result As New EditRuleValidationResults(), tmpInt As Integer = -1
      result.ErrorText = String.Empty
      result.WarningText = String.Empty

      Try
         If c.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then tmpInt = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
         ' The same month test as rule 054 is used, but it is paired here with the Dawn light
         ' condition instead of Daylight.
         condition1 = ((tmpInt = 12 Or tmpInt = 1 Or tmpInt = 2) AndAlso c.CaseSummary.CrashSummary.LightCondition.HasValue AndAlso
                        c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.Dawn)
         If condition1 Then
            condition2 = False
            ' For example, a February Dawn crash at 5:50 AM is before 6:00 AM and is flagged.
            ' Crashes from 6:00 AM through 8:00 AM inclusive pass.
            condition2 = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue AndAlso ((c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime < #6:00:00 AM#) Or
                           (c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime > #8:00:00 AM#))
            If condition2 Then
               If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                  result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfErrors += 1
               Else
                  result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfWarnings += 1
               End If
            End If
         End If

      Catch ex As Exception
         ThrowValidatorException(ex)
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Rule 058 flags Dawn in March or November when the crash time is before 5:45 AM or after 8:00
   ''' AM.
   ''' </summary>
   Private Function ApplyValidationRule058(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
      Dim condition1 As Boolean = False
      Dim condition2 As Boolean = False
      Dim result As New EditRuleValidationResults(), tmpInt As Integer = -1
      result.ErrorText = String.Empty
      result.WarningText = String.Empty

      Try
         ' A missing date gives a month of -1 and leaves the rule inactive.
         If c.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then tmpInt = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
         condition1 = ((tmpInt = 3 Or tmpInt = 11) AndAlso c.CaseSummary.CrashSummary.LightCondition.HasValue AndAlso
                        c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.Dawn)
         If condition1 Then
            condition2 = False
            ' Only the early bound differs from rule 057. For example, a March Dawn crash at 5:50
            ' AM passes here, although the same time in February would be flagged by rule 057.
            condition2 = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue AndAlso ((c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime < #5:45:00 AM#) Or
                           (c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime > #8:00:00 AM#))
            If condition2 Then
               If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                  result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfErrors += 1
               Else
                  result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfWarnings += 1
               End If
            End If
         End If

      Catch ex As Exception
         ThrowValidatorException(ex)
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Rule 059 flags Dawn in April through October outside 4:45 AM to 8:00 AM.
   ''' </summary>
   Private Function ApplyValidationRule059(ByRef c As CrashesCrash, ByRef r As ValidationRule) As EditRuleValidationResults
      ' condition1 and condition2 both start False, so any path that skips an assignment produces
      ' no message.
      Dim condition1 As Boolean = False
      Dim condition2 As Boolean = False
      Dim result As New EditRuleValidationResults(), tmpInt As Integer = -1
      result.ErrorText = String.Empty
      result.WarningText = String.Empty

      Try
         ' The month defaults to -1 when DateAndTimeOfCrash or its date is missing, which keeps
         ' condition1 False.
         If c.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing AndAlso c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue Then tmpInt = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value.Month
         ' The April-to-October group matches rule 056, so the Dawn checks of rules 057, 058 and
         ' 059 together also cover every month exactly once.
         condition1 = ((tmpInt = 4 Or tmpInt = 5 Or tmpInt = 6 Or tmpInt = 7 Or tmpInt = 8 Or tmpInt = 9 Or tmpInt = 10) AndAlso c.CaseSummary.CrashSummary.LightCondition.HasValue AndAlso
                        c.CaseSummary.CrashSummary.LightCondition.Value = typeCaseSummaryCrashSummaryLightCondition.Dawn)
         If condition1 Then
            condition2 = False
            ' Both bounds are strict. A Dawn crash in August at exactly 4:45 AM or 8:00 AM passes,
            ' and one at 4:40 AM is flagged. A missing CrashTime makes condition2 False.
            condition2 = c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue AndAlso ((c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime < #4:45:00 AM#) Or
                           (c.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime > #8:00:00 AM#))
            ' The result returned below holds at most one message and one count, because each
            ' function starts from an empty result and tests a single rule.
            If condition2 Then
               If r.RuleType = ValidationRule.RuleTypes.Acceptance Then
                  result.ErrorText &= vbCrLf & "* Error (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfErrors += 1
               Else
                  result.WarningText &= vbCrLf & "* Warning (Rule " & r.SourceRuleID & "): " & r.RuleSummary
                  result.CountOfWarnings += 1
               End If
            End If
         End If

      Catch ex As Exception
         ThrowValidatorException(ex)
      End Try

      Return result
   End Function

End Class
