' Classifies each person in a crash record by role as codes 1 to 9 plus 99: drivers, passengers,
' pedestrians, cyclists, occupants of vehicles not in operation or of non-motor devices, and
' witnesses. Member values equal their XML text, so a cast to Integer gives the written code; for
' example, Witness is 9.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typePersonPersonType

    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    Driver = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    Passenger = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")> _
    Pedestrian = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")> _
    OtherPedestrian = 4

    <System.Xml.Serialization.XmlEnumAttribute("5")> _
    Bicyclist = 5

    <System.Xml.Serialization.XmlEnumAttribute("6")> _
    OtherCyclist = 6

    <System.Xml.Serialization.XmlEnumAttribute("7")> _
    OccupantOfMotorVehicleNotInOperation = 7

    <System.Xml.Serialization.XmlEnumAttribute("8")> _
    OccupantOfNonMotorVehicleTransportationDevice = 8

    <System.Xml.Serialization.XmlEnumAttribute("9")> _
    Witness = 9

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Unknown = 99
End Enum
