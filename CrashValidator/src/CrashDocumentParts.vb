Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

''' <summary>
''' One crash report: the case summary, then each kind of unit and person as repeated sibling
''' elements without a wrapper, in the order declared here. DOTSpecific is filled in by DOT and is
''' left out when Nothing; VendorSpecific lines are joined by the reader into one attachment.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class CrashesCrash
    
    ''' <summary>
    ''' Holds a single summary rather than an array. The property has no XmlElement attribute, so
    ''' the element takes the property name CaseSummary.
    ''' </summary>
    Private caseSummaryField As typeCaseSummary
    
    ''' <summary>
    ''' Motor vehicles and commercial vehicles share the type typeMotorVehicle. Only the element
    ''' name set on each property, MotorVehicle or CommercialVehicle, tells the two lists apart in
    ''' the XML.
    ''' </summary>
    Private motorVehicleField() As typeMotorVehicle
    
    Private commercialVehicleField() As typeMotorVehicle
    
    ''' <summary>
    ''' Bicycles use typeVehicle rather than typeMotorVehicle, so code that handles motor vehicle
    ''' arrays cannot take this array as one of them.
    ''' </summary>
    Private bicycleField() As typeVehicle
    
    ''' <summary>
    ''' Drivers, passengers and bus passengers all use typeMotorist. A person's role comes only from
    ''' which of the three arrays holds the entry, and that follows from its element name.
    ''' </summary>
    Private driverField() As typeMotorist
    
    Private passengerField() As typeMotorist
    
    Private busPassengerField() As typeMotorist
    
    Private nonmotoristField() As typeNonmotorist
    
    Private witnessField() As typeWitness
    
    ''' <summary>
    ''' Points to the nested CrashesCrashDOTSpecific class declared below. Once an instance exists,
    ''' its route and mile fields are always written.
    ''' </summary>
    Private dOTSpecificField As CrashesCrashDOTSpecific
    
    ''' <summary>
    ''' Each string in the array becomes one VendorSpecific element. An array left as Nothing writes
    ''' none.
    ''' </summary>
    Private vendorSpecificField() As String
    
    '''<remarks/>
    Public Property CaseSummary() As typeCaseSummary
        Get
            Return Me.caseSummaryField
        End Get
        Set
            Me.caseSummaryField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("MotorVehicle")>  _
    Public Property MotorVehicle() As typeMotorVehicle()
        Get
            ' Returns the stored array itself, not a copy, so changing an element through the
            ' result changes this crash. Test for Nothing before a For Each, because looping over
            ' Nothing throws.
            Return Me.motorVehicleField
        End Get
        Set
            ' Keeps the caller's array reference, so later changes to that array show through this
            ' property.
            Me.motorVehicleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("CommercialVehicle")>  _
    Public Property CommercialVehicle() As typeMotorVehicle()
        Get
            Return Me.commercialVehicleField
        End Get
        Set
            Me.commercialVehicleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Bicycle")>  _
    Public Property Bicycle() As typeVehicle()
        Get
            Return Me.bicycleField
        End Get
        Set
            Me.bicycleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Driver")>  _
    Public Property Driver() As typeMotorist()
        Get
            ' Returns the stored array. It is Nothing when no drivers were set, so test it before
            ' looping.
            Return Me.driverField
        End Get
        Set
            Me.driverField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Passenger")>  _
    Public Property Passenger() As typeMotorist()
        Get
            Return Me.passengerField
        End Get
        Set
            Me.passengerField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("BusPassenger")>  _
    Public Property BusPassenger() As typeMotorist()
        Get
            Return Me.busPassengerField
        End Get
        Set
            Me.busPassengerField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Nonmotorist")>  _
    Public Property Nonmotorist() As typeNonmotorist()
        Get
            Return Me.nonmotoristField
        End Get
        Set
            Me.nonmotoristField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Witness")>  _
    Public Property Witness() As typeWitness()
        Get
            Return Me.witnessField
        End Get
        Set
            Me.witnessField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DOTSpecific() As CrashesCrashDOTSpecific
        Get
            Return Me.dOTSpecificField
        End Get
        Set
            Me.dOTSpecificField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("VendorSpecific")>  _
    Public Property VendorSpecific() As String()
        Get
            ' Returns the stored array. The reader joins its lines into one attachment, as the
            ' class summary says, so the order of its entries is kept.
            Return Me.vendorSpecificField
        End Get
        Set
            Me.vendorSpecificField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class CrashesCrashDOTSpecific
    
    ''' <summary>
    ''' This is nullable and marked IsNullable. A missing case number is therefore written as a
    ''' DOTCaseNumber element carrying xsi:nil="true" rather than being left out. Reading that
    ''' element back gives Nothing.
    ''' </summary>
    Private dOTCaseNumberField As System.Nullable(Of Integer)
    
    ''' <summary>
    ''' RouteClass and RouteID are plain Integers with no Specified companion, so both are always
    ''' written. A document without them reads back as 0, which cannot be told apart from a real 0.
    ''' </summary>
    Private routeClassField As Integer
    
    Private routeIDField As Integer
    
    ''' <summary>
    ''' Decimal keeps mile markers exact: 12.3 stays 12.3 instead of becoming a nearby binary
    ''' fraction. Like the route fields, it is always written and defaults to 0.
    ''' </summary>
    Private mileMarkerField As Decimal
    
    ''' <summary>
    ''' This is a string, so Nothing leaves the StatusID element out, unlike DOTCaseNumber, which is
    ''' written as nil.
    ''' </summary>
    Private statusIDField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property DOTCaseNumber() As System.Nullable(Of Integer)
        Get
            ' Test HasValue before comparing. In Visual Basic, = or <> against a Nullable holding
            ' Nothing gives Nothing, and an If treats that as False.
            Return Me.dOTCaseNumberField
        End Get
        Set
            Me.dOTCaseNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property RouteClass() As Integer
        Get
            Return Me.routeClassField
        End Get
        Set
            Me.routeClassField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property RouteID() As Integer
        Get
            Return Me.routeIDField
        End Get
        Set
            Me.routeIDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property MileMarker() As Decimal
        Get
            Return Me.mileMarkerField
        End Get
        Set
            Me.mileMarkerField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property StatusID() As String
        Get
            Return Me.statusIDField
        End Get
        Set
            Me.statusIDField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummaryLawEnforcementSummary
    
    ''' <summary>
    ''' A plain string with no IsNullable marking, so Nothing leaves the SourceOfInformation element
    ''' out entirely.
    ''' </summary>
    Private sourceOfInformationField As String
    
    ''' <summary>
    ''' The nested object holding the officer's names, badge and signature. When it is Nothing, the
    ''' whole OfficerInformation element is left out, so callers must test it before reading officer
    ''' fields.
    ''' </summary>
    Private officerInformationField As typeCaseSummaryLawEnforcementSummaryOfficerInformation
    
    ''' <summary>
    ''' This is nullable and marked IsNullable. A report with no approval date still carries an
    ''' ApprovalDate element, marked xsi:nil, and reads back as Nothing.
    ''' </summary>
    Private approvalDateField As System.Nullable(Of Date)
    
    Private policeCaseStatusField As typeCaseSummaryLawEnforcementSummaryPoliceCaseStatus
    
    ''' <summary>
    ''' Not nullable, so it is always written. If it is absent on read, it stays at Date.MinValue,
    ''' so any check for a missing submission date must test for that value.
    ''' </summary>
    Private crashReportSubmissionDateField As Date
    
    ''' <summary>
    ''' A nullable Boolean with three states: True, False or Nothing. Nothing is written as a nil
    ''' element.
    ''' </summary>
    Private reportRevisionStatusField As System.Nullable(Of Boolean)
    
    ''' <summary>
    ''' Each identifier becomes its own RelatedCaseIdentifiers element, so two related cases give
    ''' two sibling elements with the same name.
    ''' </summary>
    Private relatedCaseIdentifiersField() As String
    
    '''<remarks/>
    Public Property SourceOfInformation() As String
        Get
            Return Me.sourceOfInformationField
        End Get
        Set
            Me.sourceOfInformationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property OfficerInformation() As typeCaseSummaryLawEnforcementSummaryOfficerInformation
        Get
            Return Me.officerInformationField
        End Get
        Set
            Me.officerInformationField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property ApprovalDate() As System.Nullable(Of Date)
        Get
            Return Me.approvalDateField
        End Get
        Set
            Me.approvalDateField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property PoliceCaseStatus() As typeCaseSummaryLawEnforcementSummaryPoliceCaseStatus
        Get
            Return Me.policeCaseStatusField
        End Get
        Set
            Me.policeCaseStatusField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CrashReportSubmissionDate() As Date
        Get
            Return Me.crashReportSubmissionDateField
        End Get
        Set
            Me.crashReportSubmissionDateField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property ReportRevisionStatus() As System.Nullable(Of Boolean)
        Get
            Return Me.reportRevisionStatusField
        End Get
        Set
            Me.reportRevisionStatusField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("RelatedCaseIdentifiers")>  _
    Public Property RelatedCaseIdentifiers() As String()
        Get
            ' Returns the stored array itself. Changing an element through it changes this
            ' summary.
            Return Me.relatedCaseIdentifiersField
        End Get
        Set
            Me.relatedCaseIdentifiersField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummaryLawEnforcementSummaryOfficerInformation
    
    ''' <summary>
    ''' All five officer fields are strings without IsNullable, so any field left as Nothing is
    ''' omitted when written and reads back as Nothing.
    ''' </summary>
    Private officerFirstNameField As String
    
    Private officerLastNameField As String
    
    Private badgeNumberField As String
    
    Private supervisorNameField As String
    
    ''' <summary>
    ''' Held as plain text like the other officer fields. This class applies no format or length
    ''' check to it.
    ''' </summary>
    Private officerSignatureField As String
    
    '''<remarks/>
    Public Property OfficerFirstName() As String
        Get
            Return Me.officerFirstNameField
        End Get
        Set
            Me.officerFirstNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property OfficerLastName() As String
        Get
            Return Me.officerLastNameField
        End Get
        Set
            Me.officerLastNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property BadgeNumber() As String
        Get
            Return Me.badgeNumberField
        End Get
        Set
            Me.badgeNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property SupervisorName() As String
        Get
            Return Me.supervisorNameField
        End Get
        Set
            Me.supervisorNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property OfficerSignature() As String
        Get
            Return Me.officerSignatureField
        End Get
        Set
            Me.officerSignatureField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummaryCrashSummaryWorkZoneRelated
    
    ''' <summary>
    ''' All five work zone fields are nullable enums marked IsNullable. Each holds either an enum
    ''' value or Nothing, and Nothing is written as a nil element rather than left out.
    ''' </summary>
    Private isCrashRelatedToAWorkZoneField As System.Nullable(Of typeCaseSummaryCrashSummaryWorkZoneRelatedIsCrashRelatedToAWorkZone)
    
    Private locationOfCrashRelativeToWorkZoneField As System.Nullable(Of typeCaseSummaryCrashSummaryWorkZoneRelatedLocationOfCrashRelativeToWorkZone)
    
    Private typeOfWorkZoneField As System.Nullable(Of typeCaseSummaryCrashSummaryWorkZoneRelatedTypeOfWorkZone)
    
    Private workerPresenceField As System.Nullable(Of typeCaseSummaryCrashSummaryWorkZoneRelatedWorkerPresence)
    
    Private lawEnforcementPresenceField As System.Nullable(Of typeCaseSummaryCrashSummaryWorkZoneRelatedLawEnforcementPresence)
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property IsCrashRelatedToAWorkZone() As System.Nullable(Of typeCaseSummaryCrashSummaryWorkZoneRelatedIsCrashRelatedToAWorkZone)
        Get
            ' Returns Nothing when the element was nil. Check HasValue before comparing with a
            ' code, because a comparison with Nothing yields Nothing, which If treats as False.
            Return Me.isCrashRelatedToAWorkZoneField
        End Get
        Set
            Me.isCrashRelatedToAWorkZoneField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property LocationOfCrashRelativeToWorkZone() As System.Nullable(Of typeCaseSummaryCrashSummaryWorkZoneRelatedLocationOfCrashRelativeToWorkZone)
        Get
            ' Like the other four fields, this carries its own HasValue. One field can be set
            ' while the others stay Nothing.
            Return Me.locationOfCrashRelativeToWorkZoneField
        End Get
        Set
            Me.locationOfCrashRelativeToWorkZoneField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property TypeOfWorkZone() As System.Nullable(Of typeCaseSummaryCrashSummaryWorkZoneRelatedTypeOfWorkZone)
        Get
            Return Me.typeOfWorkZoneField
        End Get
        Set
            Me.typeOfWorkZoneField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property WorkerPresence() As System.Nullable(Of typeCaseSummaryCrashSummaryWorkZoneRelatedWorkerPresence)
        Get
            Return Me.workerPresenceField
        End Get
        Set
            Me.workerPresenceField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property LawEnforcementPresence() As System.Nullable(Of typeCaseSummaryCrashSummaryWorkZoneRelatedLawEnforcementPresence)
        Get
            Return Me.lawEnforcementPresenceField
        End Get
        Set
            Me.lawEnforcementPresenceField = value
        End Set
    End Property
    
End Class

''' <summary>
''' Both values are XML attributes of DocumentStatistics, not child elements; the reader reads
''' them from the attributes of the node.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typePreambleDocumentStatistics
    
    ''' <summary>
    ''' Written as an attribute in xs:dateTime form. There is no Specified companion, so it is
    ''' always emitted, and a missing attribute leaves Date.MinValue.
    ''' </summary>
    Private dateTimeDocumentGeneratedField As Date
    
    ''' <summary>
    ''' The case count the document states for itself. It is only stored here and is never checked
    ''' against the number of Crash elements that actually follow. A missing attribute reads as 0.
    ''' </summary>
    Private countOfCasesInDocumentField As Integer
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property DateTimeDocumentGenerated() As Date
        Get
            Return Me.dateTimeDocumentGeneratedField
        End Get
        Set
            Me.dateTimeDocumentGeneratedField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property CountOfCasesInDocument() As Integer
        Get
            Return Me.countOfCasesInDocumentField
        End Get
        Set
            Me.countOfCasesInDocumentField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typePreambleDocumentOptions
    
    ''' <summary>
    ''' A Boolean, not nullable, so it is always written. An absent element reads back as False,
    ''' which cannot be told apart from an explicit false.
    ''' </summary>
    Private testCaseIndicatorField As Boolean
    
    ''' <summary>
    ''' An Integer here, while SubmissionDocument holds OtherIndicators as a Long, so copying this
    ''' value across widens without loss. An absent element reads as 0.
    ''' </summary>
    Private otherIndicatorsField As Integer
    
    ''' <summary>
    ''' Document-level vendor lines. They are kept apart from the per-crash VendorSpecific array on
    ''' CrashesCrash, although both use the same element name.
    ''' </summary>
    Private vendorSpecificField() As String
    
    '''<remarks/>
    Public Property TestCaseIndicator() As Boolean
        Get
            Return Me.testCaseIndicatorField
        End Get
        Set
            Me.testCaseIndicatorField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property OtherIndicators() As Integer
        Get
            Return Me.otherIndicatorsField
        End Get
        Set
            Me.otherIndicatorsField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("VendorSpecific")>  _
    Public Property VendorSpecific() As String()
        Get
            ' Returns the stored array itself. It is Nothing when no VendorSpecific elements were
            ' set, so test it before looping.
            Return Me.vendorSpecificField
        End Get
        Set
            Me.vendorSpecificField = value
        End Set
    End Property
    
End Class
