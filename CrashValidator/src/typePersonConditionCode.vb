' Defines a person's condition codes: 1 through 6 are named only by number, and 88, 97 and 99
' stand for not applicable, other and unknown. Every member's integer value matches its XML text.
' Because 0 is not a member, the default of an unset field has no XML form.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typePersonConditionCode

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

    <System.Xml.Serialization.XmlEnumAttribute("88")> _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("97")> _
    Other = 97

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Unknown = 99
End Enum
