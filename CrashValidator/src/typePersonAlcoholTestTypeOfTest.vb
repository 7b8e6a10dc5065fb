' Lists the alcohol test kinds as codes 1 to 3 plus 88 and 97. Unlike the test-status enum there
' is no 99, so a document carrying "99" for the test type fails to deserialize.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typePersonAlcoholTestTypeOfTest

    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    BloodTest = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    UrineTest = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")> _
    Breathtest = 3

    <System.Xml.Serialization.XmlEnumAttribute("88")> _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("97")> _
    Other = 97
End Enum
