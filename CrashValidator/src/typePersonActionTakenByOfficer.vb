' Maps the officer's action toward a person to codes 0 through 4, from no action up to arrest or
' summons. There is no unknown or not-applicable code, and an unassigned field defaults to
' NoAction.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typePersonActionTakenByOfficer

    <System.Xml.Serialization.XmlEnumAttribute("0")> _
    NoAction = 0

    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    VerbalWarning = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    WrittenWarning = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")> _
    Infraction = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")> _
    ArrestOrSummons = 4
End Enum
