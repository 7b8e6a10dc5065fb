' Declares the fixed code lists that the XmlSerializer uses to map coded text values in
' crash-report XML onto typed .NET values, each list bound to an anonymous schema type in one
' shared XML namespace. When reading, the serializer matches each element or attribute text
' exactly against the strings in the XmlEnumAttribute markers and stores the member's numeric
' value; when writing, it emits that string back. Text that matches no marker makes
' deserialization fail with an InvalidOperationException, and so does writing a number that names
' no member. In most lists the XML text and the numeric value are the same, but several lists
' break that pattern, so Integer conversions must be checked against each member rather than
' assumed.
Imports System.Xml.Serialization

''' <summary>
''' Vehicle action codes, where every member's XML text equals its numeric value, so CInt on a
''' member gives the code as it appears in the document. Because there is no zero member, a field of
''' this type that was never assigned holds 0, which names no member and cannot be written out.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeVehicleVehicleAction
    
    ''' <summary>
    ''' Matching is exact string comparison, so text such as "01" or " 1" is not accepted as
    ''' StraightAhead.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    StraightAhead = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    NegotiatingCurve = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Backing = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    ChangingLanes = 4
    
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    OvertakingOrPassing = 5
    
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    TurningRight = 6
    
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    TurningLeft = 7
    
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    MakingUTurn = 8
    
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    LeavingTrafficLane = 9
    
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    EnteringTrafficLane = 10
    
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    Slowing = 11
    
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    Parked = 12
    
    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    StoppedInTraffic = 13
    
    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    OvertakingOrPassingCyclist = 14
    
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    WrongWayOrWrongSide = 15
    
    <System.Xml.Serialization.XmlEnumAttribute("16")>  _
    TravelingInBikeLane = 16
    
    ''' <summary>
    ''' Other and Unknown sit apart from the contiguous 1 to 16 run; any code from 17 to 96, or 98,
    ''' is rejected on read.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97
    
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Damage extent codes whose members are named only by position; code that branches on them must
''' use the numeric value, since the member names carry no meaning of their own.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeVehicleVehicleDamageExtentOfVehicleDamage
    
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    ''' <summary>
    ''' Unknown is 99 here as in every list in this file that has an Unknown member, so a shared
    ''' check for 99 works across them.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Unit type codes with text equal to value; 1 to 4 plus 99, and nothing in between is accepted.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeVehicleVehicleUnitTypeAndNumberUnitType
    
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    VehicleInOperation = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    ParkedVehicle = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    WorkingVehicleEquipment = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    NonCollisionVehicle = 4
    
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Roadway grade codes 1 to 5 plus 99, named by position, with XML text equal to the numeric value.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeVehicleRoadwayAlignmentAndGradeRoadwayGrade
    
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5 = 5
    
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Device status codes; NotApplicable (88) and Unknown (99) are separate members, so a test for "no
''' information" that looks only at 99 will treat 88 as a real answer.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeVehicleTrafficControlDeviceDeviceStatus
    
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    No = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Yes = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Missing = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
    
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Damaged area codes, the list where XML text and numeric value stop agreeing, so the number held
''' in memory is not always the code from the document.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeVehicleVehicleDamageDamagedAreas
    
    ''' <summary>
    ''' Item0 and Item00 share the value 0, so reading either "0" or "00" yields the same value and
    ''' later code cannot tell which text was in the document.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("0")>  _
    Item0 = 0
    
    <System.Xml.Serialization.XmlEnumAttribute("00")>  _
    Item00 = 0
    
    ''' <summary>
    ''' From 1 to 12 the text and value still agree, so "12" reads as 12.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5 = 5
    
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    Item6 = 6
    
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Item7 = 7
    
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    Item8 = 8
    
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    Item9 = 9
    
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10 = 10
    
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    Item11 = 11
    
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    Item12 = 12
    
    ''' <summary>
    ''' From here the value is one less than the code: reading "14" stores 13, and casting the
    ''' integer 14 to this type produces a value that names no member, so it cannot be written back.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    Item14 = 13
    
    ''' <summary>
    ''' Reading "15" stores 14, which is the same number that Item14 would hold if the two lists
    ''' were confused, so integer comparisons against document codes give wrong matches here.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    Item15 = 14
    
    ''' <summary>
    ''' Reading "17" stores 15; the codes 13 and 16 have no member and are rejected on read.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("17")>  _
    Item17 = 15
    
    ''' <summary>
    ''' NotApplicable and Unknown return to text equal to value, 88 and 99.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
    
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Special function codes 1 to 10 plus 99, named by position, with text equal to value.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeVehicleSpecialFunctionOfVehicleInOperation
    
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5 = 5
    
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    Item6 = 6
    
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Item7 = 7
    
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    Item8 = 8
    
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    Item9 = 9
    
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10 = 10
    
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Initial contact point codes form an unbroken run from 1 to 16 plus 99, each with text equal to
''' value.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeVehicleVehicleDamageInitialContactPoint
    
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5 = 5
    
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    Item6 = 6
    
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Item7 = 7
    
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    Item8 = 8
    
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    Item9 = 9
    
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10 = 10
    
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    Item11 = 11
    
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    Item12 = 12
    
    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    Item13 = 13
    
    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    Item14 = 14
    
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    Item15 = 15
    
    <System.Xml.Serialization.XmlEnumAttribute("16")>  _
    Item16 = 16
    
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Trafficway description codes 1 to 5, then the two "no answer" members 88 and 99.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeVehicleTrafficwayDescription
    
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5 = 5
    
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
    
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Towing status codes where the numeric order is 1 disabling damage, 2 towed for another reason, 3
''' not towed; "was it towed" is therefore value 1 or 2, not a nonzero test.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeVehicleTowed
    
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    TowedDueToDisablingDamage = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    TowedButNotDueToDisablingDamage = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    NotTowed = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Traffic control device type codes 1 to 12 plus Other and Unknown, text equal to value
''' throughout.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeVehicleTrafficControlDeviceDeviceType
    
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    NoControlDevice = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Person = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    TrafficControlSignal = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    FlashingTrafficControlSignal = 4
    
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    SchoolZoneSignDevice = 5
    
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    StopSign = 6
    
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    YieldSign = 7
    
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    WarningSign = 8
    
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    RailwayCrossingDevice = 9
    
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    MarkedUncontrolledCrosswalk = 10
    
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    PedestrianButton = 11
    
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    BicycleDetection = 12
    
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97
    
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Witness verification codes, where the last member breaks the text-equals-value pattern.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeWitnessWitnessObservationVerification
    
    ''' <summary>
    ''' Codes 1 to 5 hold their own number.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5 = 5
    
    ''' <summary>
    ''' Reading "88" stores 6, so CInt on this member gives 6, and casting 88 to this type gives a
    ''' value that names no member.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    Item88 = 6
End Enum

''' <summary>
''' Witness statement type codes, built the same way as the verification list: 1 to 5 plus "88" held
''' as 6.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeWitnessWitnessStatementType
    
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5 = 5
    
    ''' <summary>
    ''' As with verification, the document's 88 becomes 6 in memory.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    Item88 = 6
End Enum

''' <summary>
''' Witness statement source codes have only four positional members, so here "88" is held as 5. The
''' same text gives a different number than in the two lists above, so values must not be moved
''' between these witness types by integer cast.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeWitnessWitnessStatementSource
    
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    ''' <summary>
    ''' Reading "88" stores 5; a cast of 5 from the statement type list would instead mean its
    ''' Item5.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    Item88 = 5
End Enum
