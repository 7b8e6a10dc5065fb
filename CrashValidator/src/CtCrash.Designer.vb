Imports System.Xml.Serialization



<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryFirstHarmfulEvent
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    OverturnRollover = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    FireOrExplosion = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Immersion = 3
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Jackknife = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    CargoEquipmentLossOrShift = 5
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    FellOrJumpedFromVehicle = 6
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    ThrownOrFallingObject = 7
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    OtherNonCollision = 8
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    Pedestrian = 9
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    PedalcycleOrPedalcyclist = 10
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    OtherNonmotorist = 11
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    RailwayVehicle = 12
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    AnimalOtherThanDeer = 13
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    MotorVehicleInOperation = 14
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    ParkedMotorVehicle = 15
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("16")>  _
    StruckByFallingOrShiftingCargo = 16
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("17")>  _
    WorkZone = 17
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("18")>  _
    OtherNonfixedObject = 18
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("19")>  _
    ImpactAttenuator = 19
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("20")>  _
    BridgeOverheadStructure = 20
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("21")>  _
    BridgePierOrSupport = 21
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("22")>  _
    BridgeRail = 22
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("23")>  _
    CableBarrier = 23
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("24")>  _
    Culvert = 24
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("25")>  _
    Curb = 25
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("26")>  _
    Ditch = 26
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("27")>  _
    Embankment = 27
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("28")>  _
    GuardrailFace = 28
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("29")>  _
    GuardrailEnd = 29
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("30")>  _
    ConcreteTrafficBarrier = 30
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("31")>  _
    OtherTrafficBarrier = 31
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("32")>  _
    Tree = 32
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("33")>  _
    UtilityPoleOrLightSupport = 33
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("34")>  _
    TrafficSignSupport = 34
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("35")>  _
    TrafficSignalSupport = 35
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("36")>  _
    Fence = 36
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("37")>  _
    Mailbox = 37
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("38")>  _
    OtherPostPoleOrSupport = 38
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("39")>  _
    OtherFixedObject = 39
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("40")>  _
    Deer = 40
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummarySchoolBusRelated
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    No = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    YesDirectly = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    YesIndirectly = 3
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryMannerOfCrashCollisionImpact
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5 = 5
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    Item6 = 6
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Item7 = 7
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryRelationToJunctionCrashSpecificLocation
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    NonJunction = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Intersection = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    IntersectionRelated = 3
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    EntranceOrExitRamp = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    EntranceOrExitRampRelated = 5
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    RailwayGradeCrossing = 6
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    CrossoverRelated = 7
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    DrivewayAccess = 8
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    DrivewayAccessRelated = 9
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    SharedUsePathOrTrail = 10
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    ThroughRoadway = 11
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    AccelerationDecelerationLane = 12
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    OnABridge = 13
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    HOVLane = 14
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    ServiceOrRestArea = 15
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("16")>  _
    WeighStation = 16
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("17")>  _
    OtherLocationNotListedAboveWithinAnInterchangeArea = 17
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryLightCondition
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Daylight = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Dawn = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Dusk = 3
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    DarkButLighted = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    DarkAndNotLighted = 5
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    DarkWithUnknownLighting = 6
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryCrashTownName
    
    '''<remarks/>
    Andover = 0
    
    '''<remarks/>
    Ansonia = 1
    
    '''<remarks/>
    Ashford = 2
    
    '''<remarks/>
    Avon = 3
    
    '''<remarks/>
    Barkhamsted = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("Beacon Falls")>  _
    BeaconFalls = 5
    
    '''<remarks/>
    Berlin = 6
    
    '''<remarks/>
    Bethany = 7
    
    '''<remarks/>
    Bethel = 8
    
    '''<remarks/>
    Bethlehem = 9
    
    '''<remarks/>
    Bloomfield = 10
    
    '''<remarks/>
    Bolton = 11
    
    '''<remarks/>
    Bozrah = 12
    
    '''<remarks/>
    Branford = 13
    
    '''<remarks/>
    Bridgeport = 14
    
    '''<remarks/>
    Bridgewater = 15
    
    '''<remarks/>
    Bristol = 16
    
    '''<remarks/>
    Brookfield = 17
    
    '''<remarks/>
    Brooklyn = 18
    
    '''<remarks/>
    Burlington = 19
    
    '''<remarks/>
    Canaan = 20
    
    '''<remarks/>
    Canterbury = 21
    
    '''<remarks/>
    Canton = 22
    
    '''<remarks/>
    Chaplin = 23
    
    '''<remarks/>
    Cheshire = 24
    
    '''<remarks/>
    Chester = 25
    
    '''<remarks/>
    Clinton = 26
    
    '''<remarks/>
    Colchester = 27
    
    '''<remarks/>
    Colebrook = 28
    
    '''<remarks/>
    Columbia = 29
    
    '''<remarks/>
    Cornwall = 30
    
    '''<remarks/>
    Coventry = 31
    
    '''<remarks/>
    Cromwell = 32
    
    '''<remarks/>
    Danbury = 33
    
    '''<remarks/>
    Darien = 34
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("Deep River")>  _
    DeepRiver = 35
    
    '''<remarks/>
    Derby = 36
    
    '''<remarks/>
    Durham = 37
    
    '''<remarks/>
    Eastford = 38
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("East Granby")>  _
    EastGranby = 39
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("East Haddam")>  _
    EastHaddam = 40
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("East Hampton")>  _
    EastHampton = 41
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("East Hartford")>  _
    EastHartford = 42
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("East Haven")>  _
    EastHaven = 43
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("East Lyme")>  _
    EastLyme = 44
    
    '''<remarks/>
    Easton = 45
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("East Windsor")>  _
    EastWindsor = 46
    
    '''<remarks/>
    Ellington = 47
    
    '''<remarks/>
    Enfield = 48
    
    '''<remarks/>
    Essex = 49
    
    '''<remarks/>
    Fairfield = 50
    
    '''<remarks/>
    Farmington = 51
    
    '''<remarks/>
    Franklin = 52
    
    '''<remarks/>
    Glastonbury = 53
    
    '''<remarks/>
    Goshen = 54
    
    '''<remarks/>
    Granby = 55
    
    '''<remarks/>
    Greenwich = 56
    
    '''<remarks/>
    Griswold = 57
    
    '''<remarks/>
    Groton = 58
    
    '''<remarks/>
    Guilford = 59
    
    '''<remarks/>
    Haddam = 60
    
    '''<remarks/>
    Hamden = 61
    
    '''<remarks/>
    Hampton = 62
    
    '''<remarks/>
    Hartford = 63
    
    '''<remarks/>
    Hartland = 64
    
    '''<remarks/>
    Harwinton = 65
    
    '''<remarks/>
    Hebron = 66
    
    '''<remarks/>
    Kent = 67
    
    '''<remarks/>
    Killingly = 68
    
    '''<remarks/>
    Killingworth = 69
    
    '''<remarks/>
    Lebanon = 70
    
    '''<remarks/>
    Ledyard = 71
    
    '''<remarks/>
    Lisbon = 72
    
    '''<remarks/>
    Litchfield = 73
    
    '''<remarks/>
    Lyme = 74
    
    '''<remarks/>
    Madison = 75
    
    '''<remarks/>
    Manchester = 76
    
    '''<remarks/>
    Mansfield = 77
    
    '''<remarks/>
    Marlborough = 78
    
    '''<remarks/>
    Meriden = 79
    
    '''<remarks/>
    Middlebury = 80
    
    '''<remarks/>
    Middlefield = 81
    
    '''<remarks/>
    Middletown = 82
    
    '''<remarks/>
    Milford = 83
    
    '''<remarks/>
    Monroe = 84
    
    '''<remarks/>
    Montville = 85
    
    '''<remarks/>
    Morris = 86
    
    '''<remarks/>
    Naugatuck = 87
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("New Britain")>  _
    NewBritain = 88
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("New Canaan")>  _
    NewCanaan = 89
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("New Fairfield")>  _
    NewFairfield = 90
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("New Hartford")>  _
    NewHartford = 91
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("New Haven")>  _
    NewHaven = 92
    
    '''<remarks/>
    Newington = 93
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("New London")>  _
    NewLondon = 94
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("New Milford")>  _
    NewMilford = 95
    
    '''<remarks/>
    Newtown = 96
    
    '''<remarks/>
    Norfolk = 97
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("North Branford")>  _
    NorthBranford = 98
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("North Canaan")>  _
    NorthCanaan = 99
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("North Haven")>  _
    NorthHaven = 100
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("North Stonington")>  _
    NorthStonington = 101
    
    '''<remarks/>
    Norwalk = 102
    
    '''<remarks/>
    Norwich = 103
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("Old Lyme")>  _
    OldLyme = 104
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("Old Saybrook")>  _
    OldSaybrook = 105
    
    '''<remarks/>
    Orange = 106
    
    '''<remarks/>
    Oxford = 107
    
    '''<remarks/>
    Plainfield = 108
    
    '''<remarks/>
    Plainville = 109
    
    '''<remarks/>
    Plymouth = 110
    
    '''<remarks/>
    Pomfret = 111
    
    '''<remarks/>
    Portland = 112
    
    '''<remarks/>
    Preston = 113
    
    '''<remarks/>
    Prospect = 114
    
    '''<remarks/>
    Putnam = 115
    
    '''<remarks/>
    Redding = 116
    
    '''<remarks/>
    Ridgefield = 117
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("Rocky Hill")>  _
    RockyHill = 118
    
    '''<remarks/>
    Roxbury = 119
    
    '''<remarks/>
    Salem = 120
    
    '''<remarks/>
    Salisbury = 121
    
    '''<remarks/>
    Scotland = 122
    
    '''<remarks/>
    Seymour = 123
    
    '''<remarks/>
    Sharon = 124
    
    '''<remarks/>
    Shelton = 125
    
    '''<remarks/>
    Sherman = 126
    
    '''<remarks/>
    Simsbury = 127
    
    '''<remarks/>
    Somers = 128
    
    '''<remarks/>
    Southbury = 129
    
    '''<remarks/>
    Southington = 130
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("South Windsor")>  _
    SouthWindsor = 131
    
    '''<remarks/>
    Sprague = 132
    
    '''<remarks/>
    Stafford = 133
    
    '''<remarks/>
    Stamford = 134
    
    '''<remarks/>
    Sterling = 135
    
    '''<remarks/>
    Stonington = 136
    
    '''<remarks/>
    Stratford = 137
    
    '''<remarks/>
    Suffield = 138
    
    '''<remarks/>
    Thomaston = 139
    
    '''<remarks/>
    Thompson = 140
    
    '''<remarks/>
    Tolland = 141
    
    '''<remarks/>
    Torrington = 142
    
    '''<remarks/>
    Trumbull = 143
    
    '''<remarks/>
    Union = 144
    
    '''<remarks/>
    Vernon = 145
    
    '''<remarks/>
    Voluntown = 146
    
    '''<remarks/>
    Wallingford = 147
    
    '''<remarks/>
    Warren = 148
    
    '''<remarks/>
    Washington = 149
    
    '''<remarks/>
    Waterbury = 150
    
    '''<remarks/>
    Waterford = 151
    
    '''<remarks/>
    Watertown = 152
    
    '''<remarks/>
    Westbrook = 153
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("West Hartford")>  _
    WestHartford = 154
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("West Haven")>  _
    WestHaven = 155
    
    '''<remarks/>
    Weston = 156
    
    '''<remarks/>
    Westport = 157
    
    '''<remarks/>
    Wethersfield = 158
    
    '''<remarks/>
    Willington = 159
    
    '''<remarks/>
    Wilton = 160
    
    '''<remarks/>
    Winchester = 161
    
    '''<remarks/>
    Windham = 162
    
    '''<remarks/>
    Windsor = 163
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("Windsor Locks")>  _
    WindsorLocks = 164
    
    '''<remarks/>
    Wolcott = 165
    
    '''<remarks/>
    Woodbridge = 166
    
    '''<remarks/>
    Woodbury = 167
    
    '''<remarks/>
    Woodstock = 168
    
    '''<remarks/>
    Mashantucket = 169
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryLocationOfFirstHarmfulEventRelativeToTheTrafficway
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5 = 5
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    Item6 = 6
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Item7 = 7
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    Item8 = 8
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    Item9 = 9
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryCrashTownID
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    TownID1 = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    TownID2 = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    TownID3 = 3
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    TownID4 = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    TownID5 = 5
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    TownID6 = 6
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    TownID7 = 7
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    TownID8 = 8
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    TownID9 = 9
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    TownID10 = 10
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    TownID11 = 11
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    TownID12 = 12
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    TownID13 = 13
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    TownID14 = 14
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    TownID15 = 15
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("16")>  _
    TownID16 = 16
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("17")>  _
    TownID17 = 17
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("18")>  _
    TownID18 = 18
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("19")>  _
    TownID19 = 19
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("20")>  _
    TownID20 = 20
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("21")>  _
    TownID21 = 21
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("22")>  _
    TownID22 = 22
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("23")>  _
    TownID23 = 23
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("24")>  _
    TownID24 = 24
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("25")>  _
    TownID25 = 25
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("26")>  _
    TownID26 = 26
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("27")>  _
    TownID27 = 27
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("28")>  _
    TownID28 = 28
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("29")>  _
    TownID29 = 29
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("30")>  _
    TownID30 = 30
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("31")>  _
    TownID31 = 31
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("32")>  _
    TownID32 = 32
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("33")>  _
    TownID33 = 33
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("34")>  _
    TownID34 = 34
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("35")>  _
    TownID35 = 35
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("36")>  _
    TownID36 = 36
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("37")>  _
    TownID37 = 37
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("38")>  _
    TownID38 = 38
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("39")>  _
    TownID39 = 39
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("40")>  _
    TownID40 = 40
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("41")>  _
    TownID41 = 41
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("42")>  _
    TownID42 = 42
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("43")>  _
    TownID43 = 43
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("44")>  _
    TownID44 = 44
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("45")>  _
    TownID45 = 45
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("46")>  _
    TownID46 = 46
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("47")>  _
    TownID47 = 47
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("48")>  _
    TownID48 = 48
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("49")>  _
    TownID49 = 49
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("50")>  _
    TownID50 = 50
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("51")>  _
    TownID51 = 51
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("52")>  _
    TownID52 = 52
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("53")>  _
    TownID53 = 53
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("54")>  _
    TownID54 = 54
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("55")>  _
    TownID55 = 55
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("56")>  _
    TownID56 = 56
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("57")>  _
    TownID57 = 57
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("58")>  _
    TownID58 = 58
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("59")>  _
    TownID59 = 59
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("60")>  _
    TownID60 = 60
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("61")>  _
    TownID61 = 61
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("62")>  _
    TownID62 = 62
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("63")>  _
    TownID63 = 63
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("64")>  _
    TownID64 = 64
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("65")>  _
    TownID65 = 65
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("66")>  _
    TownID66 = 66
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("67")>  _
    TownID67 = 67
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("68")>  _
    TownID68 = 68
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("69")>  _
    TownID69 = 69
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("70")>  _
    TownID70 = 70
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("71")>  _
    TownID71 = 71
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("72")>  _
    TownID72 = 72
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("73")>  _
    TownID73 = 73
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("74")>  _
    TownID74 = 74
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("75")>  _
    TownID75 = 75
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("76")>  _
    TownID76 = 76
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("77")>  _
    TownID77 = 77
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("78")>  _
    TownID78 = 78
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("79")>  _
    TownID79 = 79
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("80")>  _
    TownID80 = 80
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("81")>  _
    TownID81 = 81
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("82")>  _
    TownID82 = 82
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("83")>  _
    TownID83 = 83
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("84")>  _
    TownID84 = 84
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("85")>  _
    TownID85 = 85
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("86")>  _
    TownID86 = 86
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("87")>  _
    TownID87 = 87
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    TownID88 = 88
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("89")>  _
    TownID89 = 89
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("90")>  _
    TownID90 = 90
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("91")>  _
    TownID91 = 91
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("92")>  _
    TownID92 = 92
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("93")>  _
    TownID93 = 93
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("94")>  _
    TownID94 = 94
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("95")>  _
    TownID95 = 95
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("96")>  _
    TownID96 = 96
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    TownID97 = 97
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("98")>  _
    TownID98 = 98
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    TownID99 = 99
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("100")>  _
    TownID100 = 100
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("101")>  _
    TownID101 = 101
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("102")>  _
    TownID102 = 102
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("103")>  _
    TownID103 = 103
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("104")>  _
    TownID104 = 104
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("105")>  _
    TownID105 = 105
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("106")>  _
    TownID106 = 106
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("107")>  _
    TownID107 = 107
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("108")>  _
    TownID108 = 108
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("109")>  _
    TownID109 = 109
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("110")>  _
    TownID110 = 110
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("111")>  _
    TownID111 = 111
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("112")>  _
    TownID112 = 112
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("113")>  _
    TownID113 = 113
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("114")>  _
    TownID114 = 114
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("115")>  _
    TownID115 = 115
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("116")>  _
    TownID116 = 116
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("117")>  _
    TownID117 = 117
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("118")>  _
    TownID118 = 118
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("119")>  _
    TownID119 = 119
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("120")>  _
    TownID120 = 120
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("121")>  _
    TownID121 = 121
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("122")>  _
    TownID122 = 122
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("123")>  _
    TownID123 = 123
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("124")>  _
    TownID124 = 124
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("125")>  _
    TownID125 = 125
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("126")>  _
    TownID126 = 126
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("127")>  _
    TownID127 = 127
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("128")>  _
    TownID128 = 128
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("129")>  _
    TownID129 = 129
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("130")>  _
    TownID130 = 130
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("131")>  _
    TownID131 = 131
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("132")>  _
    TownID132 = 132
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("133")>  _
    TownID133 = 133
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("134")>  _
    TownID134 = 134
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("135")>  _
    TownID135 = 135
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("136")>  _
    TownID136 = 136
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("137")>  _
    TownID137 = 137
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("138")>  _
    TownID138 = 138
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("139")>  _
    TownID139 = 139
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("140")>  _
    TownID140 = 140
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("141")>  _
    TownID141 = 141
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("142")>  _
    TownID142 = 142
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("143")>  _
    TownID143 = 143
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("144")>  _
    TownID144 = 144
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("145")>  _
    TownID145 = 145
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("146")>  _
    TownID146 = 146
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("147")>  _
    TownID147 = 147
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("148")>  _
    TownID148 = 148
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("149")>  _
    TownID149 = 149
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("150")>  _
    TownID150 = 150
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("151")>  _
    TownID151 = 151
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("152")>  _
    TownID152 = 152
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("153")>  _
    TownID153 = 153
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("154")>  _
    TownID154 = 154
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("155")>  _
    TownID155 = 155
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("156")>  _
    TownID156 = 156
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("157")>  _
    TownID157 = 157
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("158")>  _
    TownID158 = 158
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("159")>  _
    TownID159 = 159
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("160")>  _
    TownID160 = 160
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("161")>  _
    TownID161 = 161
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("162")>  _
    TownID162 = 162
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("163")>  _
    TownID163 = 163
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("164")>  _
    TownID164 = 164
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("165")>  _
    TownID165 = 165
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("166")>  _
    TownID166 = 166
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("167")>  _
    TownID167 = 167
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("168")>  _
    TownID168 = 168
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("169")>  _
    TownID169 = 169
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("590")>  _
    TownID590 = 170
End Enum
