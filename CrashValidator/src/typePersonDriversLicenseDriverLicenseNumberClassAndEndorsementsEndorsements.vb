' Only Item0 has XmlEnum text ("0"). The letter members are written as their names, and their
' values continue on from 0, so A is 1 and X is 11.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typePersonDriversLicenseDriverLicenseNumberClassAndEndorsementsEndorsements

    <System.Xml.Serialization.XmlEnumAttribute("0")> _
    Item0 = 0

    A

    F

    H

    M

    N

    P

    Q

    S

    T

    V

    X
End Enum
