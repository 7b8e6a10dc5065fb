' Defines a nonmotorist's safety-equipment codes: 0 through 5 are numbered items, and 88, 97 and
' 99 mark not applicable, other and unknown. Because 0 is a member, an unassigned field serializes
' as "0" and still matches a defined code.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typeNonmotoristSafetyEquipment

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

    <System.Xml.Serialization.XmlEnumAttribute("88")> _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("97")> _
    Other = 97

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Unknown = 99
End Enum
