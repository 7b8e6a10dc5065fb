' Records whether a drug test was not given, refused or given with codes 1 to 3 and 99. It uses
' the same codes and member names as the alcohol-test status, but the two are separate types and
' need a cast to convert between them.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typePersonDrugTestTestStatus

    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    TestNotGiven = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    TestRefused = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")> _
    TestGiven = 3

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Unknown = 99
End Enum
