' Declares enumerations that the .NET XmlSerializer uses to turn coded values in crash-report XML
' into typed fields and back. In each numeric-coded enum, every member carries an XmlEnumAttribute
' whose text equals its integer value, so a stored number and its XML text always agree; for
' example the text "88" reads as NotApplicable, which is 88. The direction, unit and severity
' enums give no explicit values, so their members number from 0 in declaration order. Their XML
' text is the member name itself, except TenthsofMile, which is written as "Tenths of Mile".
' Reordering those members changes their integers but not their XML text.
Option Strict Off
Option Explicit On

Imports System
Imports System.Xml.Serialization


''' <summary>
''' Each enum is marked as an anonymous type in the crash schema namespace, so it stands for an
''' inline element type rather than a named schema type. Reading text that matches none of the
''' listed strings, such as "5" for this enum, makes XmlSerializer throw during deserialization.
''' Casting an unlisted integer such as 5 in code instead yields a value with no named member.
''' SerializableAttribute also lets runtime serializers copy these values.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryContributingCircumstancesEnvironment
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("0")>  _
    Item0 = 0
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryContributingCircumstancesRoad
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("0")>  _
    Item0 = 0
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5 = 5
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    Item6 = 6
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Item7 = 7
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    Item8 = 8
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    Item9 = 9
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10 = 10
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    Item11 = 11
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    Item12 = 12
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    Item13 = 13
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryCrashClassificationTrafficwayClassType
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryCrashClassificationTrafficwayOwnershipType
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    PublicRoad = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    PrivateRoad = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryCrashLocationLinearReferencingSystemOffsetFromNearestLandmarkDirectionFromNearestLandmark
    
    '''<remarks/>
    N
    
    '''<remarks/>
    E
    
    '''<remarks/>
    S
    
    '''<remarks/>
    W
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryCrashLocationLinearReferencingSystemOffsetFromNearestLandmarkUnitOfMeasure
    
    '''<remarks/>
    Miles
    
    '''<remarks/>
    Feet
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("Tenths of Mile")>  _
    TenthsofMile
    
    '''<remarks/>
    Meters
    
    '''<remarks/>
    Kilometers
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryCrashSeverity
    
    '''<remarks/>
    K
    
    '''<remarks/>
    A
    
    '''<remarks/>
    O
End Enum
