' Lists the jurisdiction codes for a driver's license, serialized as "1" through "8" plus "88" and
' "99". The members are named only by number, so which jurisdiction each code stands for is not
' stated here. Casting a member to Integer gives the same number as its XML text.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typePersonDriversLicenseDriverLicenseJurisdiction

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

    <System.Xml.Serialization.XmlEnumAttribute("88")> _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Unknown = 99
End Enum
