' The injury letters K, A, B, C and O have no XmlEnum text, so the XML carries the letters
' themselves while the values run 0 to 4.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typePersonInjuryStatus

    K

    A

    B

    C

    O
End Enum
