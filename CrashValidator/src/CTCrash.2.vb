' Declares the coded-value enumerations that XmlSerializer uses to read a crash report's XML into
' typed fields and to write it back. Most members carry an XmlEnum attribute, and that attribute's
' text, such as "4" for Slush, is what appears in the document. Where a member has both the
' attribute and an explicit value, the integer equals that text, so CInt on the member gives the
' same code. Members without the attribute, such as the two-letter codes and the case-status
' letters, are written by their member name. The enums share no state and need no call order. With
' Option Strict Off, an Integer can be assigned to any of these types without CType, and nothing
' checks that the number names a member.
Option Strict Off
Option Explicit On

Imports System
Imports System.Xml.Serialization

''' <summary>
''' Surface codes 1 through 10 run without gaps, then jump to 97 and 99. AnonymousType means the
''' schema defines this list inline on its element, so the enum's own name never appears in the XML.
''' The Namespace argument places the type in the schema's target namespace.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryTrafficSurfaceCondition

    ''' <summary>
    ''' XmlSerializer reads and writes the attribute text, not the member name: Dry is stored as
    ''' "1", and reading "1" yields Dry. Renaming a member therefore changes only the code that uses
    ''' it, never the documents.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Dry = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Wet = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Snow = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Slush = 4

    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    IceOrFrost = 5

    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    MovingWater = 6

    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Sand = 7

    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    MudDirtOrGravel = 8

    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    Oil = 9

    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    StandingWater = 10

    ''' <summary>
    ''' Codes 11 through 96 have no member. A document carrying "50" here makes deserialization
    ''' throw an InvalidOperationException; it is not mapped to Other.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97

    ''' <summary>
    ''' No member equals 0, so a field of this type that is never assigned holds 0. XmlSerializer
    ''' refuses to write that value because it matches no listed code.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Same pattern as the surface list, with codes 1 to 8 plus 99. There is no 97 entry here, so the
''' text "97" is rejected when read, unlike in the surface and weather lists.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryTypeOfIntersection

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    NotAnIntersection = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    FourWay = 2

    ''' <summary>
    ''' T, Y and L are kept as bare letters. The XML carries "3", "4" and "5" for them, so code
    ''' comparing against these members is unaffected by how the documents spell anything.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    T = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Y = 4

    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    L = 5

    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    TrafficCircle = 6

    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Roundabout = 7

    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    FivePoint = 8

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Weather codes add 88 beside 97 and 99, which gives three separate catch-all codes. They stay
''' distinct on reading: "88" becomes NotApplicable and is never folded into Unknown.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryWeatherCondition

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Clear = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Cloudy = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    FogSmogOrSmoke = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Rain = 4

    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    SleetOrHail = 5

    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    FreezingRainOrFreezingDrizzle = 6

    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Snow = 7

    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    BlowingSnow = 8

    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    SevereCrosswinds = 9

    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    BlowingSandSoilOrDirt = 10

    ''' <summary>
    ''' Code 88 appears only in some lists; the surface and intersection lists above lack it, so the
    ''' same text can be valid for weather and rejected for those fields.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Only three codes are accepted for this question, and No is 1 while Yes is 2. Code that treats
''' the value as a Boolean, for example with CBool under Option Strict Off, sees both No and Yes as
''' True because both are nonzero.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryWorkZoneRelatedIsCrashRelatedToAWorkZone

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    No = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Yes = 2

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Like the work-zone question above, but with 88 added, so a crash outside any work zone can
''' record NotApplicable instead of Unknown.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryWorkZoneRelatedLawEnforcementPresence

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    No = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Yes = 2

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Codes 1 through 5 follow the declared order of the areas; comparisons such as "value &lt;=
''' TransitionArea" depend on these integers. Any such comparison must exclude 88 and 99, which are
''' larger than every real area code.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryWorkZoneRelatedLocationOfCrashRelativeToWorkZone

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    BeforeFirstWorkZoneWarningSigns = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    AdvanceWarningArea = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    TransitionArea = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    ActivityArea = 4

    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    TerminationArea = 5

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Work-zone type codes 1 to 4, plus the three catch-alls 88, 97 and 99; text outside these seven
''' is rejected on reading.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryWorkZoneRelatedTypeOfWorkZone

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    LaneClosure = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    LaneShift = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    WorkOnShoulder = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    IntermittentOrMovingWork = 4

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Same four codes as the law-enforcement presence list. The two enums are distinct types, so
''' moving a value between them needs an explicit conversion, which maps by integer: Yes, 2, stays
''' Yes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryCrashSummaryWorkZoneRelatedWorkerPresence

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    No = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Yes = 2

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Neither member has an XmlEnum attribute or an explicit value. The XML text is therefore the
''' member name itself, "O" or "C", and the integers come from declaration order, O as 0 and C as 1.
''' A field left unassigned reads as O and is written as "O".
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeCaseSummaryLawEnforcementSummaryPoliceCaseStatus

    O

    C
End Enum

''' <summary>
''' The ItemN members are named after their codes, so Item3 is written as "3" and has the value 3.
''' The names carry no meaning beyond the code; only 88 and 99 have descriptive names.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotorVehicleBusUse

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

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Cargo body codes 1 through 14 run without gaps, followed by 88, 97 and 99. Seventeen texts are
''' accepted in all.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotorVehicleCargoBodyType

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

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' The weight-rating field accepts only "1", "2", "3", "88" and "99". Item1 through Item3 hold
''' those integers, so ordering comparisons among them follow the code numbers.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotorVehicleGrossVehicleWeightRating

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' This list has no Unknown member, so "99" is rejected for the placard field even though most
''' other lists accept it. The released-materials list below has the same three codes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotorVehicleHazardousMaterialsHazardousMaterialsPlacardDisplay

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    No = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Yes = 2

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
End Enum

''' <summary>
''' Accepts exactly "1", "2" and "88". As with the other yes/no lists, Yes is 2, not 1.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotorVehicleHazardousMaterialsWereHazardousMaterialsReleased

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    No = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Yes = 2

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
End Enum

''' <summary>
''' Codes 1 to 4 plus 99 only; there are no 88 or 97 entries, so those texts fail on reading.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotorVehicleMotorCarrierIdentificationCommercialOrNoncommercial

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 4

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' These two-letter codes are written by member name, so AL appears in the XML as "AL". Bracketed
''' members such as [IN], [ME], [OR], [AS], [ON] and [DO] are escaped because those words are Visual
''' Basic keywords. The brackets are not part of the name, so these serialize as "IN", "ME" and so
''' on.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotorVehicleMotorCarrierIdentificationStateIssuingIdentificationNumber

    AL

    AK

    AZ

    AR

    CA

    CO

    CT

    DE

    DC

    FL

    GA

    HI

    ID

    IL

    [IN]

    IA

    KS

    KY

    LA

    [ME]

    MD

    MA

    MI

    MN

    MS

    MO

    MT

    NE

    NV

    NH

    NJ

    NM

    NY

    NC

    ND

    OH

    OK

    [OR]

    PA

    RI

    SC

    SD

    TN

    TX

    UT

    VT

    VA

    WA

    WV

    WI

    WY

    [AS]

    DS

    FM

    GU

    MH

    MP

    PR

    PW

    PZ

    UM

    VI

    WK

    AB

    BC

    MB

    NB

    NF

    NT

    NS

    NU

    [ON]

    PE

    QC

    SK

    YT

    AG

    BA

    BJ

    CM

    CI

    CH

    CU

    CL

    DF

    [DO]

    GT

    GR

    HL

    JL

    MX

    MC

    MR

    NA

    OA

    PB

    QU

    QR

    SL

    SI

    SO

    TB

    TA

    TL

    VC

    YU

    ZA

    OT

    ''' <summary>
    ''' Other and Unknown are the only members of this list stored as numeric text, "97" and "99";
    ''' every other member is stored by its letters. Matching is exact text, so a lowercase "ot"
    ''' would not read as OT.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' This list differs from the issuing-state list in both order and content. It includes NL and XX
''' and has no numeric Other or Unknown members. It also omits codes the issuing list accepts, so
''' "NF" or "DS" is rejected here.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotorVehicleMotorVehicleRegistrationStateAndYearMotorVehicleRegistrationState

    ''' <summary>
    ''' With no explicit values, the integers follow position from 0: AL is 0, AK is 1 and [AS] is
    ''' 2. Reordering members would change these integers without changing the XML text. A field
    ''' never assigned reads as AL.
    ''' </summary>
    AL

    AK

    [AS]

    AZ

    AR

    CA

    CO

    CT

    DE

    FL

    GA

    GU

    HI

    ID

    IL

    [IN]

    IA

    KS

    KY

    LA

    [ME]

    MD

    MA

    MI

    MN

    MS

    MO

    MT

    NE

    NV

    NH

    NJ

    NM

    NY

    NC

    ND

    MP

    OH

    OK

    [OR]

    PA

    PR

    RI

    SC

    SD

    TN

    TX

    VI

    UM

    UT

    VT

    VA

    WA

    DC

    WV

    WI

    WY

    AB

    BC

    MB

    NB

    NL

    NT

    NS

    NU

    [ON]

    PE

    QC

    SK

    YT

    ''' <summary>
    ''' XX is the last of 71 members, so its integer is 70 by position. Like every member of this
    ''' list, it is written by name as "XX".
    ''' </summary>
    XX
End Enum

''' <summary>
''' Same members in the same order as the issuing-state list above, including the numeric "97" and
''' "99" entries. Any text valid for one is valid for the other, and bracketed keyword members are
''' escaped in the same way.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotorVehicleTrailerInformationTrailerLicensePlateIssuingStateCode

    AL

    AK

    AZ

    AR

    CA

    CO

    CT

    DE

    DC

    FL

    GA

    HI

    ID

    IL

    [IN]

    IA

    KS

    KY

    LA

    [ME]

    MD

    MA

    MI

    MN

    MS

    MO

    MT

    NE

    NV

    NH

    NJ

    NM

    NY

    NC

    ND

    OH

    OK

    [OR]

    PA

    RI

    SC

    SD

    TN

    TX

    UT

    VT

    VA

    WA

    WV

    WI

    WY

    [AS]

    DS

    FM

    GU

    MH

    MP

    PR

    PW

    PZ

    UM

    VI

    WK

    AB

    BC

    MB

    NB

    NF

    NT

    NS

    NU

    [ON]

    PE

    QC

    SK

    YT

    AG

    BA

    BJ

    CM

    CI

    CH

    CU

    CL

    DF

    [DO]

    GT

    GR

    HL

    JL

    MX

    MC

    MR

    NA

    OA

    PB

    QU

    QR

    SL

    SI

    SO

    TB

    TA

    TL

    VC

    YU

    ZA

    OT

    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Body-type codes 1 through 18, then 97 and 99. There is no 88 member, so a NotApplicable code
''' cannot be recorded for this field.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotorVehicleVehicleBodyType

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    PassengerCar = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    SportUtilityVehicle = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    PassengerVan = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    CargoVan = 4

    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    PickUp = 5

    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    MotorHome = 6

    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    SchoolBus = 7

    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    TransitBus = 8

    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    MotorCoach = 9

    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    OtherBus = 10

    ''' <summary>
    ''' Code 11 is spelled MotorCycle with a capital C; code that compares names as strings, for
    ''' example through ToString, must use this exact spelling.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    MotorCycle = 11

    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    Moped = 12

    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    LowSpeedVehicle = 13

    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    GolfCart = 14

    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    AllTerrainVehicle = 15

    <System.Xml.Serialization.XmlEnumAttribute("16")>  _
    Snowmobile = 16

    <System.Xml.Serialization.XmlEnumAttribute("17")>  _
    OtherLightTrucks = 17

    <System.Xml.Serialization.XmlEnumAttribute("18")>  _
    MediumOrHeavyTrucks = 18

    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Configuration codes 1 through 11 plus 99. Like the other ItemN lists, each member's integer
''' equals its code, so Item7 is written as "7".
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotorVehicleVehicleConfiguration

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

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Deployment codes 2 through 6 each name a deployed case, and 1 is the only not-deployed code. A
''' test such as "value &gt;= DeployedFront And value &lt;= DeployedCombination" therefore selects
''' every deployment, provided 88 and 99 are checked separately.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotoristAirBagDeployment

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    NotDeployed = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    DeployedFront = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    DeployedSide = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    DeployedCurtain = 4

    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    DeployedOther = 5

    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    DeployedCombination = 6

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Driver-action codes 1 through 18, then 88, 97 and 99. The long member names affect only source
''' code; the XML carries just the number, so "15" reads as the inattentive-operation member.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotoristDriverActions

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    NoContributingAction = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    RanOffRoadway = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    FailedToYieldRightOfWay = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    RanRedLight = 4

    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    RanStopSign = 5

    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    DisregardedOtherTrafficSign = 6

    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    DisregardedOtherRoadMarkings = 7

    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    ImproperTurn = 8

    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    ImproperBacking = 9

    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    ImproperPassing = 10

    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    WrongSideOrWrongWay = 11

    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    FollowedTooClosely = 12

    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    FailedToKeepInProperLane = 13

    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    OperatedMotorVehicleInRecklessOrAggressiveManner = 14

    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    OperatedMotorVehicleInInattentiveCarelessNegligentOrErraticManner = 15

    <System.Xml.Serialization.XmlEnumAttribute("16")>  _
    Swerved = 16

    <System.Xml.Serialization.XmlEnumAttribute("17")>  _
    OverCorrectingOrOverSteering = 17

    <System.Xml.Serialization.XmlEnumAttribute("18")>  _
    OvertakingCyclist = 18

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Distraction codes 1 through 8 plus 99 only. The text "88" or "97" is rejected here even though
''' the driver-action list above accepts both.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotoristDriverDistractedBy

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

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Codes 1 to 3 are ordered from not ejected to totally ejected, so their integers rise with the
''' degree of ejection. Codes 88 and 99 sit above that range and must be handled apart from it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotoristEjectionStatus

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    NotEjected = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    EjectedPartially = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    EjectedTotally = 3

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Helmet codes 1 through 4 plus 88 and 99. Only code 2 names a compliant motorcycle helmet; codes
''' 3 and 4 both describe a helmet that is not known to be compliant.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Enum typeMotoristRestraintSystemsHelmetUse

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    NoHelmet = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    DOTCompliantMotorcycleHelmet = 2

    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    HelmetOtherThanDOTCompliantMotorcycleHelmet = 3

    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    HelmetUnknownIfDOTCompliant = 4

    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum
