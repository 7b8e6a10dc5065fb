' Holds a person's gender as codes 1 and 2, with 99 for unknown. Because 0 is not a member, a
' field left at its default has no XML text.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typePersonGender

    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    Male = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    Female = 2

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Unknown = 99
End Enum
