' Lists the drug test kinds as blood 1 and urine 2 plus 88 and 97. There is no code 3 as in the
' alcohol-test kinds, so "3" fails to deserialize here.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typePersonDrugTestTypeOfTest

    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    BloodTest = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    UrineTest = 2

    <System.Xml.Serialization.XmlEnumAttribute("88")> _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("97")> _
    Other = 97
End Enum
