' Holds a motorist's speeding-related codes, mapped to XML text "1" through "4" and "99". No
' member has value 0, so an enum field left at its default of 0 has no XML text to write.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typeMotoristSpeedingRelated

    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    No = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    Racing = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")> _
    ExceededSpeedLimit = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")> _
    TooFastForConditions = 4

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Unknown = 99
End Enum
