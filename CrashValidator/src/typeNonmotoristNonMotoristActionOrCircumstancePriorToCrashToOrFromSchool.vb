' Yes or no for travel to or from school, with No = 1 and Yes = 2 rather than 0 and 1, so a
' Boolean does not cast to it directly. The codes 88 and 99 mark not applicable and unknown.
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")> _
Public Enum typeNonmotoristNonMotoristActionOrCircumstancePriorToCrashToOrFromSchool

    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    No = 1

    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    Yes = 2

    <System.Xml.Serialization.XmlEnumAttribute("88")> _
    NotApplicable = 88

    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Unknown = 99
End Enum
