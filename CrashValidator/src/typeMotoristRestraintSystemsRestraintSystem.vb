' Defines the restraint-use codes a motorist record can carry. Each member is bound to the exact
' text the XML serializer reads and writes in the CTCrash schema namespace. Every member's integer
' value equals its XML code, so CInt of a value gives the same number that appears in the
' document.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typeMotoristRestraintSystemsRestraintSystem

    <System.Xml.Serialization.XmlEnumAttribute("0")> _
    NoneUsedMotorVehicleOccupant = 0

    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    ShoulderAndLapBeltUsed = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    ShoulderBeltOnlyUsed = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")> _
    LapBeltOnlyUsed = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")> _
    RestraintUsedTypeUnknown = 4

    <System.Xml.Serialization.XmlEnumAttribute("5")> _
    ChildRestraintSystemForwardFacing = 5

    <System.Xml.Serialization.XmlEnumAttribute("6")> _
    ChildRestraintSystemRearFacing = 6

    <System.Xml.Serialization.XmlEnumAttribute("7")> _
    BoosterSeat = 7

    <System.Xml.Serialization.XmlEnumAttribute("8")> _
    ChildRestraintTypeUnknown = 8

    ''' <summary>
    ''' After 8 the codes jump to 88, 97 and 99, so text such as "9" matches no member and fails to
    ''' deserialize.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("88")> _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("97")> _
    Other = 97

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Unknown = 99
End Enum
