''' <summary>
''' One entry of the edit-rule catalogue built by EditRulesValidator.AcquireValidationRules.
''' </summary>
Public Class ValidationRule

    Public Enum RuleTypes
        Warning = 0
        Acceptance = 1
    End Enum

    Public Property RuleID As Integer
    Public Property SourceRuleID As String
    Public Property RuleTitle As String
    Public Property RuleSummary As String
    Public Property RuleDetails As String
    Public Property RuleType As RuleTypes
    Public Property Enabled As Boolean

End Class
