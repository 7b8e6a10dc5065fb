' Declares the fixed code lists of a crash-report XML schema as .NET enumerations, so that
' XmlSerializer can turn element text into typed values and back. When reading, the serializer
' matches element text against each member's XmlEnum string, or against the member name where no
' attribute is present. When writing, it emits that same string. The integer behind each member
' never appears in the XML, but code sees it after a CInt or a numeric comparison, and binary
' serialization through the Serializable attribute stores it. No state is shared and no call order
' applies; an enum takes effect only where a serializable class declares a field or property of
' its type.
Option Strict Off
Option Explicit On

Imports System
Imports System.Xml.Serialization

''' <summary>
''' Maps the country element of a physical address. AnonymousType:=True marks the list as defined
''' inline in the schema rather than as a named type. Members without an XmlEnum attribute are
''' written in the XML as their own name. No member has an explicit value, so the integers run up by
''' one in declaration order. Inserting or reordering a member shifts every later integer, which
''' matters to code that stores or compares the numbers but not to the XML.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd"),  _
 Serializable()>  _
Public Enum typePhysicalAddressCountryName
    ''' <summary>
    ''' Afghanistan takes 0, the default for any unassigned variable of this type, so a country
    ''' field that is never set holds Afghanistan rather than Unknown.
    ''' </summary>
    Afghanistan
    Albania
    Algeria
    ''' <summary>
    ''' Enum identifiers cannot contain spaces, so the attribute supplies the schema text. The
    ''' serializer accepts only the exact string American Samoa here, and AmericanSamoa in a
    ''' document would fail to parse.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("American Samoa")>  _
    AmericanSamoa
    Andorra
    Angola
    Anguilla
    Antarctica
    <System.Xml.Serialization.XmlEnumAttribute("Antigua and Barbuda")>  _
    AntiguaandBarbuda
    Argentina
    Armenia
    Aruba
    <System.Xml.Serialization.XmlEnumAttribute("Ashmore and Cartier Islands")>  _
    AshmoreandCartierIslands
    Australia
    Austria
    Azerbaijan
    ''' <summary>
    ''' The schema text keeps the comma and the trailing article, so "Bahamas, The" is the value in
    ''' the document; the punctuation is dropped only from the identifier. GambiaThe follows the
    ''' same pattern.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("Bahamas, The")>  _
    BahamasThe
    Bahrain
    <System.Xml.Serialization.XmlEnumAttribute("Baker Island")>  _
    BakerIsland
    Bangladesh
    Barbados
    <System.Xml.Serialization.XmlEnumAttribute("Bassas Da India")>  _
    BassasDaIndia
    Belarus
    Belgium
    Belize
    Benin
    Bermuda
    Bhutan
    Bolivia
    <System.Xml.Serialization.XmlEnumAttribute("Bosnia and Herzegovina")>  _
    BosniaandHerzegovina
    Botswana
    <System.Xml.Serialization.XmlEnumAttribute("Bouvet Island")>  _
    BouvetIsland
    Brazil
    <System.Xml.Serialization.XmlEnumAttribute("British Indian Ocean Territory")>  _
    BritishIndianOceanTerritory
    <System.Xml.Serialization.XmlEnumAttribute("British Virgin Islands")>  _
    BritishVirginIslands
    Brunei
    Bulgaria
    <System.Xml.Serialization.XmlEnumAttribute("Burkina Faso")>  _
    BurkinaFaso
    Burma
    Burundi
    Cambodia
    Cameroon
    Canada
    <System.Xml.Serialization.XmlEnumAttribute("Cape Verde")>  _
    CapeVerde
    <System.Xml.Serialization.XmlEnumAttribute("Cayman Islands")>  _
    CaymanIslands
    <System.Xml.Serialization.XmlEnumAttribute("Central African Republic")>  _
    CentralAfricanRepublic
    Chad
    Chile
    China
    <System.Xml.Serialization.XmlEnumAttribute("Christmas Island")>  _
    ChristmasIsland
    <System.Xml.Serialization.XmlEnumAttribute("Clipperton Island")>  _
    ClippertonIsland
    ''' <summary>
    ''' Parentheses cannot appear in an identifier either, so Cocos (Keeling) Islands keeps them
    ''' only in the attribute text. Falkland Islands (Islas Malvinas) is handled the same way.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("Cocos (Keeling) Islands")>  _
    CocosKeelingIslands
    Colombia
    Comoros
    Congo
    <System.Xml.Serialization.XmlEnumAttribute("Congo, Democratic Republic Of The")>  _
    CongoDemocraticRepublicOfThe
    <System.Xml.Serialization.XmlEnumAttribute("Cook Islands")>  _
    CookIslands
    <System.Xml.Serialization.XmlEnumAttribute("Coral Sea Islands")>  _
    CoralSeaIslands
    <System.Xml.Serialization.XmlEnumAttribute("Costa Rica")>  _
    CostaRica
    ''' <summary>
    ''' Matching on read is exact and case-sensitive, so the lower-case i and the apostrophe must
    ''' appear just as written. A document spelling this Cote D'Ivoire would not map to this member.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("Cote D'ivoire")>  _
    CoteDivoire
    Croatia
    Cuba
    Cyprus
    <System.Xml.Serialization.XmlEnumAttribute("Czech Republic")>  _
    CzechRepublic
    Denmark
    Djibouti
    Dominica
    <System.Xml.Serialization.XmlEnumAttribute("Dominican Republic")>  _
    DominicanRepublic
    <System.Xml.Serialization.XmlEnumAttribute("East Timor")>  _
    EastTimor
    Ecuador
    Egypt
    <System.Xml.Serialization.XmlEnumAttribute("El Salvador")>  _
    ElSalvador
    <System.Xml.Serialization.XmlEnumAttribute("Equatorial Guinea")>  _
    EquatorialGuinea
    Eritrea
    Estonia
    Ethiopia
    <System.Xml.Serialization.XmlEnumAttribute("Europa Island")>  _
    EuropaIsland
    <System.Xml.Serialization.XmlEnumAttribute("Falkland Islands (Islas Malvinas)")>  _
    FalklandIslandsIslasMalvinas
    <System.Xml.Serialization.XmlEnumAttribute("Faroe Islands")>  _
    FaroeIslands
    Fiji
    Finland
    France
    <System.Xml.Serialization.XmlEnumAttribute("French Guiana")>  _
    FrenchGuiana
    <System.Xml.Serialization.XmlEnumAttribute("French Polynesia")>  _
    FrenchPolynesia
    <System.Xml.Serialization.XmlEnumAttribute("French Southern and Antarctic Lands")>  _
    FrenchSouthernandAntarcticLands
    Gabon
    <System.Xml.Serialization.XmlEnumAttribute("Gambia, The")>  _
    GambiaThe
    <System.Xml.Serialization.XmlEnumAttribute("Gaza Strip")>  _
    GazaStrip
    Georgia
    Germany
    Ghana
    Gibraltar
    <System.Xml.Serialization.XmlEnumAttribute("Glorioso Islands")>  _
    GloriosoIslands
    Greece
    Greenland
    Grenada
    Guadeloupe
    Guam
    Guatemala
    Guernsey
    Guinea
    <System.Xml.Serialization.XmlEnumAttribute("Guinea-Bissau")>  _
    GuineaBissau
    Guyana
    Haiti
    <System.Xml.Serialization.XmlEnumAttribute("Heard Island and Mcdonald Islands")>  _
    HeardIslandandMcdonaldIslands
    Honduras
    <System.Xml.Serialization.XmlEnumAttribute("Hong Kong")>  _
    HongKong
    <System.Xml.Serialization.XmlEnumAttribute("Howland Island")>  _
    HowlandIsland
    Hungary
    Iceland
    India
    Indonesia
    Iran
    Iraq
    Ireland
    <System.Xml.Serialization.XmlEnumAttribute("Isle Of Man")>  _
    IsleOfMan
    Israel
    Italy
    Jamaica
    <System.Xml.Serialization.XmlEnumAttribute("Jan Mayen")>  _
    JanMayen
    Japan
    <System.Xml.Serialization.XmlEnumAttribute("Jarvis Island")>  _
    JarvisIsland
    Jersey
    <System.Xml.Serialization.XmlEnumAttribute("Johnston Atoll")>  _
    JohnstonAtoll
    Jordan
    <System.Xml.Serialization.XmlEnumAttribute("Juan De Nova Island")>  _
    JuanDeNovaIsland
    Kazakhstan
    Kenya
    <System.Xml.Serialization.XmlEnumAttribute("Kingman Reef")>  _
    KingmanReef
    Kiribati
    Kuwait
    Kyrgyzstan
    Laos
    Latvia
    Lebanon
    Lesotho
    Liberia
    Libya
    Liechtenstein
    Lithuania
    Luxembourg
    Macau
    Macedonia
    Madagascar
    Malawi
    Malaysia
    Maldives
    Mali
    Malta
    <System.Xml.Serialization.XmlEnumAttribute("Marshall Islands")>  _
    MarshallIslands
    Martinique
    Mauritania
    Mauritius
    Mayotte
    Mexico
    <System.Xml.Serialization.XmlEnumAttribute("Micronesia, Federated States Of")>  _
    MicronesiaFederatedStatesOf
    <System.Xml.Serialization.XmlEnumAttribute("Midway Islands")>  _
    MidwayIslands
    Moldova
    Monaco
    Mongolia
    Montenegro
    Montserrat
    Morocco
    Mozambique
    Namibia
    Nauru
    <System.Xml.Serialization.XmlEnumAttribute("Navassa Island")>  _
    NavassaIsland
    Nepal
    Netherlands
    <System.Xml.Serialization.XmlEnumAttribute("Netherlands Antilles")>  _
    NetherlandsAntilles
    <System.Xml.Serialization.XmlEnumAttribute("New Caledonia")>  _
    NewCaledonia
    <System.Xml.Serialization.XmlEnumAttribute("New Zealand")>  _
    NewZealand
    Nicaragua
    Niger
    Nigeria
    Niue
    <System.Xml.Serialization.XmlEnumAttribute("No Man's Land")>  _
    NoMansLand
    <System.Xml.Serialization.XmlEnumAttribute("Norfolk Island")>  _
    NorfolkIsland
    <System.Xml.Serialization.XmlEnumAttribute("North Korea")>  _
    NorthKorea
    <System.Xml.Serialization.XmlEnumAttribute("Northern Mariana Islands")>  _
    NorthernMarianaIslands
    Norway
    Oceans
    Oman
    Pakistan
    Palau
    <System.Xml.Serialization.XmlEnumAttribute("Palmyra Atoll")>  _
    PalmyraAtoll
    Panama
    <System.Xml.Serialization.XmlEnumAttribute("Papua New Guinea")>  _
    PapuaNewGuinea
    <System.Xml.Serialization.XmlEnumAttribute("Paracel Islands")>  _
    ParacelIslands
    Paraguay
    Peru
    Philippines
    <System.Xml.Serialization.XmlEnumAttribute("Pitcairn Islands")>  _
    PitcairnIslands
    Poland
    Portugal
    <System.Xml.Serialization.XmlEnumAttribute("Puerto Rico")>  _
    PuertoRico
    Qatar
    Reunion
    Romania
    Russia
    Rwanda
    <System.Xml.Serialization.XmlEnumAttribute("Saint Helena")>  _
    SaintHelena
    <System.Xml.Serialization.XmlEnumAttribute("Saint Kitts and Nevis")>  _
    SaintKittsandNevis
    <System.Xml.Serialization.XmlEnumAttribute("Saint Lucia")>  _
    SaintLucia
    <System.Xml.Serialization.XmlEnumAttribute("Saint Pierre and Miquelon")>  _
    SaintPierreandMiquelon
    <System.Xml.Serialization.XmlEnumAttribute("Saint Vincent and The Grenadines")>  _
    SaintVincentandTheGrenadines
    Samoa
    <System.Xml.Serialization.XmlEnumAttribute("San Marino")>  _
    SanMarino
    <System.Xml.Serialization.XmlEnumAttribute("Sao Tome and Principe")>  _
    SaoTomeandPrincipe
    <System.Xml.Serialization.XmlEnumAttribute("Saudi Arabia")>  _
    SaudiArabia
    Senegal
    Serbia
    Seychelles
    <System.Xml.Serialization.XmlEnumAttribute("Sierra Leone")>  _
    SierraLeone
    Singapore
    Slovakia
    Slovenia
    <System.Xml.Serialization.XmlEnumAttribute("Solomon Islands")>  _
    SolomonIslands
    Somalia
    <System.Xml.Serialization.XmlEnumAttribute("South Africa")>  _
    SouthAfrica
    <System.Xml.Serialization.XmlEnumAttribute("South Georgia and The South Sandwich Islands")>  _
    SouthGeorgiaandTheSouthSandwichIslands
    <System.Xml.Serialization.XmlEnumAttribute("South Korea")>  _
    SouthKorea
    Spain
    <System.Xml.Serialization.XmlEnumAttribute("Spratly Islands")>  _
    SpratlyIslands
    <System.Xml.Serialization.XmlEnumAttribute("Sri Lanka")>  _
    SriLanka
    Sudan
    Suriname
    Svalbard
    Swaziland
    Sweden
    Switzerland
    Syria
    Taiwan
    Tajikistan
    Tanzania
    Thailand
    Togo
    Tokelau
    Tonga
    <System.Xml.Serialization.XmlEnumAttribute("Trinidad and Tobago")>  _
    TrinidadandTobago
    <System.Xml.Serialization.XmlEnumAttribute("Tromelin Island")>  _
    TromelinIsland
    Tunisia
    Turkey
    Turkmenistan
    <System.Xml.Serialization.XmlEnumAttribute("Turks and Caicos Islands")>  _
    TurksandCaicosIslands
    Tuvalu
    Uganda
    Ukraine
    <System.Xml.Serialization.XmlEnumAttribute("Undersea Features")>  _
    UnderseaFeatures
    <System.Xml.Serialization.XmlEnumAttribute("United Arab Emirates")>  _
    UnitedArabEmirates
    <System.Xml.Serialization.XmlEnumAttribute("United Kingdom")>  _
    UnitedKingdom
    ''' <summary>
    ''' Code compares against the identifier UnitedStates, while the document holds United States
    ''' with a space.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("United States")>  _
    UnitedStates
    <System.Xml.Serialization.XmlEnumAttribute("United States Virgin Islands")>  _
    UnitedStatesVirginIslands
    Uruguay
    Uzbekistan
    Vanuatu
    <System.Xml.Serialization.XmlEnumAttribute("Vatican City")>  _
    VaticanCity
    Venezuela
    Vietnam
    <System.Xml.Serialization.XmlEnumAttribute("Wake Island")>  _
    WakeIsland
    <System.Xml.Serialization.XmlEnumAttribute("Wallis and Futuna")>  _
    WallisandFutuna
    <System.Xml.Serialization.XmlEnumAttribute("West Bank")>  _
    WestBank
    <System.Xml.Serialization.XmlEnumAttribute("Western Sahara")>  _
    WesternSahara
    Yemen
    Zambia
    Zimbabwe
    ''' <summary>
    ''' Other and Unknown carry no attribute, so, unlike the state code list, they appear in the XML
    ''' as the words Other and Unknown. Their integers are simply the next two after Zimbabwe rather
    ''' than fixed codes.
    ''' </summary>
    Other
    Unknown
End Enum

''' <summary>
''' Maps the state or province code of a physical address. Most members are short codes written in
''' the XML exactly as their names, counting up by one from AL through OT. Other and Unknown break
''' that run with explicit values and serialize as digit strings. A document that puts the word
''' Other in this field therefore does not parse, while the same word is valid for the country
''' field.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd"),  _
 Serializable()>  _
Public Enum typePhysicalAddressStateCode
    ''' <summary>
    ''' AL is the first member and so holds 0, which is what an unassigned state-code variable
    ''' contains.
    ''' </summary>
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
    ''' <summary>
    ''' The brackets escape identifiers that are Visual Basic keywords and are not part of the name.
    ''' This member reads and writes as IN, and the same holds for ME, OR, AS, ON and DO.
    ''' </summary>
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
    ''' The XmlEnum attribute replaces the name in the XML, so this member is written as 97 and read
    ''' only from 97. The explicit = 97 keeps the integer equal to that text, and Unknown does the
    ''' same with 99.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Maps a vehicle contributing-circumstance code onto numbered members. Item0 takes the default
''' value 0 and each following ItemN counts up by one, so every member's integer equals its XML
''' text; for example Item15 is 15 and is written as 15. NotApplicable, Other and Unknown jump to
''' 88, 97 and 99. The numbers 16 through 87, 89 through 96 and 98 therefore have no member: they
''' fail to parse from a document, and an integer of that value cast to this type has no XML text.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd"),  _
 Serializable()>  _
Public Enum typeVehicleContributingCircumstancesVehicle
    ''' <summary>
    ''' Bare numbers are not legal identifiers, so each member is prefixed with Item and the
    ''' attribute restores the plain digits for the XML.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("0")>  _
    Item0
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    Item6
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Item7
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    Item8
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    Item9
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    Item11
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    Item12
    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    Item13
    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    Item14
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    Item15
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
    <System.Xml.Serialization.XmlEnumAttribute("97")>  _
    Other = 97
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Maps a direction-of-travel letter. The four members are written as N, S, E and W, with integers
''' 0 to 3 by declaration order. Because N is first, an unassigned variable of this type already
''' holds N.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd"),  _
 Serializable()>  _
Public Enum typeVehicleDirectionOfTravelBeforeCrashLogDirection
    N
    S
    E
    W
End Enum

''' <summary>
''' Maps an emergency-vehicle-use code. The explicit Item1 = 1 makes Item2 through Item4 land on 2,
''' 3 and 4, so each integer equals its XML text; without it they would run from 0, and CInt would
''' differ from the XML by one. No member has the value 0, so a variable left at its default holds a
''' number with no XML text, and the serializer raises an error if asked to write it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd"),  _
 Serializable()>  _
Public Enum typeVehicleEmergencyVehicleUse
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Maps a vehicle event code numbered 1 to 48, plus 88 and 99. As with the emergency-use list,
''' Item1 = 1 makes each ItemN equal N; for example Item48 is 48 and is written as 48. Unlike the
''' contributing-circumstance list there is no Other member, so 97 is not accepted here, and 0 is
''' not a member either.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd"),  _
 Serializable()>  _
Public Enum typeVehicleEvent
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    Item6
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Item7
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    Item8
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    Item9
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    Item11
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    Item12
    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    Item13
    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    Item14
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    Item15
    <System.Xml.Serialization.XmlEnumAttribute("16")>  _
    Item16
    <System.Xml.Serialization.XmlEnumAttribute("17")>  _
    Item17
    <System.Xml.Serialization.XmlEnumAttribute("18")>  _
    Item18
    <System.Xml.Serialization.XmlEnumAttribute("19")>  _
    Item19
    <System.Xml.Serialization.XmlEnumAttribute("20")>  _
    Item20
    <System.Xml.Serialization.XmlEnumAttribute("21")>  _
    Item21
    <System.Xml.Serialization.XmlEnumAttribute("22")>  _
    Item22
    <System.Xml.Serialization.XmlEnumAttribute("23")>  _
    Item23
    <System.Xml.Serialization.XmlEnumAttribute("24")>  _
    Item24
    <System.Xml.Serialization.XmlEnumAttribute("25")>  _
    Item25
    <System.Xml.Serialization.XmlEnumAttribute("26")>  _
    Item26
    <System.Xml.Serialization.XmlEnumAttribute("27")>  _
    Item27
    <System.Xml.Serialization.XmlEnumAttribute("28")>  _
    Item28
    <System.Xml.Serialization.XmlEnumAttribute("29")>  _
    Item29
    <System.Xml.Serialization.XmlEnumAttribute("30")>  _
    Item30
    <System.Xml.Serialization.XmlEnumAttribute("31")>  _
    Item31
    <System.Xml.Serialization.XmlEnumAttribute("32")>  _
    Item32
    <System.Xml.Serialization.XmlEnumAttribute("33")>  _
    Item33
    <System.Xml.Serialization.XmlEnumAttribute("34")>  _
    Item34
    <System.Xml.Serialization.XmlEnumAttribute("35")>  _
    Item35
    <System.Xml.Serialization.XmlEnumAttribute("36")>  _
    Item36
    <System.Xml.Serialization.XmlEnumAttribute("37")>  _
    Item37
    <System.Xml.Serialization.XmlEnumAttribute("38")>  _
    Item38
    <System.Xml.Serialization.XmlEnumAttribute("39")>  _
    Item39
    <System.Xml.Serialization.XmlEnumAttribute("40")>  _
    Item40
    <System.Xml.Serialization.XmlEnumAttribute("41")>  _
    Item41
    <System.Xml.Serialization.XmlEnumAttribute("42")>  _
    Item42
    <System.Xml.Serialization.XmlEnumAttribute("43")>  _
    Item43
    <System.Xml.Serialization.XmlEnumAttribute("44")>  _
    Item44
    <System.Xml.Serialization.XmlEnumAttribute("45")>  _
    Item45
    <System.Xml.Serialization.XmlEnumAttribute("46")>  _
    Item46
    <System.Xml.Serialization.XmlEnumAttribute("47")>  _
    Item47
    <System.Xml.Serialization.XmlEnumAttribute("48")>  _
    Item48
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Carries the same codes and integers as typeVehicleEvent but is a distinct type, so a value of
''' one is not a value of the other. Copying between them can go through the shared integer, which
''' keeps its meaning only while both lists keep identical numbering. A change to one list must be
''' made in the other for that to hold.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd"),  _
 Serializable()>  _
Public Enum typeVehicleMostHarmfulEventForThisVehicleEvent
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    Item6
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Item7
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    Item8
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    Item9
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    Item11
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    Item12
    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    Item13
    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    Item14
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    Item15
    <System.Xml.Serialization.XmlEnumAttribute("16")>  _
    Item16
    <System.Xml.Serialization.XmlEnumAttribute("17")>  _
    Item17
    <System.Xml.Serialization.XmlEnumAttribute("18")>  _
    Item18
    <System.Xml.Serialization.XmlEnumAttribute("19")>  _
    Item19
    <System.Xml.Serialization.XmlEnumAttribute("20")>  _
    Item20
    <System.Xml.Serialization.XmlEnumAttribute("21")>  _
    Item21
    <System.Xml.Serialization.XmlEnumAttribute("22")>  _
    Item22
    <System.Xml.Serialization.XmlEnumAttribute("23")>  _
    Item23
    <System.Xml.Serialization.XmlEnumAttribute("24")>  _
    Item24
    <System.Xml.Serialization.XmlEnumAttribute("25")>  _
    Item25
    <System.Xml.Serialization.XmlEnumAttribute("26")>  _
    Item26
    <System.Xml.Serialization.XmlEnumAttribute("27")>  _
    Item27
    <System.Xml.Serialization.XmlEnumAttribute("28")>  _
    Item28
    <System.Xml.Serialization.XmlEnumAttribute("29")>  _
    Item29
    <System.Xml.Serialization.XmlEnumAttribute("30")>  _
    Item30
    <System.Xml.Serialization.XmlEnumAttribute("31")>  _
    Item31
    <System.Xml.Serialization.XmlEnumAttribute("32")>  _
    Item32
    <System.Xml.Serialization.XmlEnumAttribute("33")>  _
    Item33
    <System.Xml.Serialization.XmlEnumAttribute("34")>  _
    Item34
    <System.Xml.Serialization.XmlEnumAttribute("35")>  _
    Item35
    <System.Xml.Serialization.XmlEnumAttribute("36")>  _
    Item36
    <System.Xml.Serialization.XmlEnumAttribute("37")>  _
    Item37
    <System.Xml.Serialization.XmlEnumAttribute("38")>  _
    Item38
    <System.Xml.Serialization.XmlEnumAttribute("39")>  _
    Item39
    <System.Xml.Serialization.XmlEnumAttribute("40")>  _
    Item40
    <System.Xml.Serialization.XmlEnumAttribute("41")>  _
    Item41
    <System.Xml.Serialization.XmlEnumAttribute("42")>  _
    Item42
    <System.Xml.Serialization.XmlEnumAttribute("43")>  _
    Item43
    <System.Xml.Serialization.XmlEnumAttribute("44")>  _
    Item44
    <System.Xml.Serialization.XmlEnumAttribute("45")>  _
    Item45
    <System.Xml.Serialization.XmlEnumAttribute("46")>  _
    Item46
    <System.Xml.Serialization.XmlEnumAttribute("47")>  _
    Item47
    <System.Xml.Serialization.XmlEnumAttribute("48")>  _
    Item48
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Maps a posted or statutory speed limit, and here the integers do not equal the XML text. Only
''' Item1 = 1 is explicit, so each following member counts up by one: Item5 = 2, Item10 = 3, and so
''' on up to Item85 = 18. For example, Item25 is read from and written as 25, but CInt returns 6.
''' Code that needs the speed as a number must take it from the XmlEnum text or the member name, not
''' from the integer.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd"),  _
 Serializable()>  _
Public Enum typeVehiclePostedStatutorySpeedLimit
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    Item15
    <System.Xml.Serialization.XmlEnumAttribute("20")>  _
    Item20
    <System.Xml.Serialization.XmlEnumAttribute("25")>  _
    Item25
    <System.Xml.Serialization.XmlEnumAttribute("30")>  _
    Item30
    <System.Xml.Serialization.XmlEnumAttribute("35")>  _
    Item35
    <System.Xml.Serialization.XmlEnumAttribute("40")>  _
    Item40
    <System.Xml.Serialization.XmlEnumAttribute("45")>  _
    Item45
    <System.Xml.Serialization.XmlEnumAttribute("50")>  _
    Item50
    <System.Xml.Serialization.XmlEnumAttribute("55")>  _
    Item55
    <System.Xml.Serialization.XmlEnumAttribute("60")>  _
    Item60
    <System.Xml.Serialization.XmlEnumAttribute("65")>  _
    Item65
    <System.Xml.Serialization.XmlEnumAttribute("70")>  _
    Item70
    <System.Xml.Serialization.XmlEnumAttribute("75")>  _
    Item75
    <System.Xml.Serialization.XmlEnumAttribute("80")>  _
    Item80
    <System.Xml.Serialization.XmlEnumAttribute("85")>  _
    Item85
    ''' <summary>
    ''' NotApplicable and Unknown are pinned to 88 and 99 and do match their text. After the speed
    ''' members end at 18, the integers 19 through 87 belong to no member.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("88")>  _
    NotApplicable = 88
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum

''' <summary>
''' Maps a roadway-alignment code with three numbered members and Unknown. Item1 = 1 makes Item2 and
''' Item3 equal 2 and 3, matching their XML text, and Unknown jumps to 99. So 0 and 4 through 98
''' have no member and fail to parse from a document.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd"),  _
 Serializable()>  _
Public Enum typeVehicleRoadwayAlignmentAndGradeRoadwayAlignment
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3
    <System.Xml.Serialization.XmlEnumAttribute("99")>  _
    Unknown = 99
End Enum
