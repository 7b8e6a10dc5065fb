' Maps the commercial-license codes "1", "2" and "99" without explicit values, so Item1, Item2 and
' Item99 hold 0, 1 and 2. Here CInt never yields the XML code, and a default field is Item1.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typePersonDriversLicenseDriverLicenseNumberClassAndEndorsementsCommercialDriverLicense

    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    Item1

    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    Item2

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Item99
End Enum
