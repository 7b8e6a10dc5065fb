' Compass directions without XmlEnum text, so the XML holds the names N, S, E and W, while the
' integer values run 0 to 3 in declaration order.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typeNonmotoristDirectionWhichNonmotoristWasTravelingLogDirection

    N

    S

    E

    W
End Enum
