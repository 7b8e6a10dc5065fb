' Defines the codes for where a nonmotorist was at the time of the crash, each written to XML as
' its decimal number. Members 1 through 13 are named only by their code, so their meaning is not
' stated here. Member values equal their XML text, and none is 0, which is the default of an unset
' field.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typeNonmotoristNonMotoristLocationAtTimeOfCrash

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

    <System.Xml.Serialization.XmlEnumAttribute("9")> _
    Item9 = 9

    <System.Xml.Serialization.XmlEnumAttribute("10")> _
    Item10 = 10

    <System.Xml.Serialization.XmlEnumAttribute("11")> _
    Item11 = 11

    <System.Xml.Serialization.XmlEnumAttribute("12")> _
    Item12 = 12

    <System.Xml.Serialization.XmlEnumAttribute("13")> _
    Item13 = 13

    ''' <summary>
    ''' The code 97 follows directly after 13, and this set has no 88.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("97")> _
    Other = 97

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Unknown = 99
End Enum
