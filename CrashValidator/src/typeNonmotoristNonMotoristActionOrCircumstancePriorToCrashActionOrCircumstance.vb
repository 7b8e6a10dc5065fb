' Lists the codes for what a nonmotorist was doing before the crash, each serialized as its
' decimal text. This set starts at 0 and has no 88, unlike the nonmotorist action-or-circumstance
' codes. Because of that, 0 is both a valid code and the default of an unassigned field.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typeNonmotoristNonMotoristActionOrCircumstancePriorToCrashActionOrCircumstance

    <System.Xml.Serialization.XmlEnumAttribute("0")> _
    Item0 = 0

    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    Item1 = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    Item2 = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")> _
    Item3 = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")> _
    Item4 = 4

    <System.Xml.Serialization.XmlEnumAttribute("5")> _
    Item5 = 5

    <System.Xml.Serialization.XmlEnumAttribute("6")> _
    Item6 = 6

    <System.Xml.Serialization.XmlEnumAttribute("7")> _
    Item7 = 7

    <System.Xml.Serialization.XmlEnumAttribute("8")> _
    Item8 = 8

    ''' <summary>
    ''' Codes 9 through 96 are not members.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("97")> _
    Other = 97

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Unknown = 99
End Enum
