' Lists the seating-position codes for non-bus vehicles as XML text values, with each member named
' Item plus its code. The codes are sparse: 11 to 13 and 18, 21 to 23 and 28, 31 to 33 and 38, 41
' to 43 and 48, then 50 to 55, with 88 and 99 as the not-applicable and unknown markers. Every
' integer value equals its code, so casts and numeric comparisons give the number shown in the
' XML.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typeMotoristSeatingPositionNonBusSeatingPosition

    ''' <summary>
    ''' The XML text is the two-character "00". A document holding "0" does not match this member,
    ''' and writing the value 0 emits "00", not "0".
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("00")> _
    Item00 = 0

    <System.Xml.Serialization.XmlEnumAttribute("11")> _
    Item11 = 11

    <System.Xml.Serialization.XmlEnumAttribute("12")> _
    Item12 = 12

    <System.Xml.Serialization.XmlEnumAttribute("13")> _
    Item13 = 13

    <System.Xml.Serialization.XmlEnumAttribute("18")> _
    Item18 = 18

    <System.Xml.Serialization.XmlEnumAttribute("21")> _
    Item21 = 21

    <System.Xml.Serialization.XmlEnumAttribute("22")> _
    Item22 = 22

    <System.Xml.Serialization.XmlEnumAttribute("23")> _
    Item23 = 23

    <System.Xml.Serialization.XmlEnumAttribute("28")> _
    Item28 = 28

    <System.Xml.Serialization.XmlEnumAttribute("31")> _
    Item31 = 31

    <System.Xml.Serialization.XmlEnumAttribute("32")> _
    Item32 = 32

    <System.Xml.Serialization.XmlEnumAttribute("33")> _
    Item33 = 33

    <System.Xml.Serialization.XmlEnumAttribute("38")> _
    Item38 = 38

    <System.Xml.Serialization.XmlEnumAttribute("41")> _
    Item41 = 41

    <System.Xml.Serialization.XmlEnumAttribute("42")> _
    Item42 = 42

    <System.Xml.Serialization.XmlEnumAttribute("43")> _
    Item43 = 43

    <System.Xml.Serialization.XmlEnumAttribute("48")> _
    Item48 = 48

    ''' <summary>
    ''' The codes 50 through 55 form one unbroken run, unlike the earlier groups, which skip from 3
    ''' to 8 in their last digit.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("50")> _
    Item50 = 50

    <System.Xml.Serialization.XmlEnumAttribute("51")> _
    Item51 = 51

    <System.Xml.Serialization.XmlEnumAttribute("52")> _
    Item52 = 52

    <System.Xml.Serialization.XmlEnumAttribute("53")> _
    Item53 = 53

    <System.Xml.Serialization.XmlEnumAttribute("54")> _
    Item54 = 54

    <System.Xml.Serialization.XmlEnumAttribute("55")> _
    Item55 = 55

    <System.Xml.Serialization.XmlEnumAttribute("88")> _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Unknown = 99
End Enum
