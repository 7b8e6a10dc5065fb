' Holds the object model that XmlSerializer reads and writes for a crash-report XML document.
' Crashes is the document element: it carries one Preamble and a flat run of Crash elements, and
' the other classes describe nested parts such as vehicles, people, addresses, driver licences and
' alcohol tests. Each class keeps private fields behind plain pass-through properties, so
' instances share no state and no call order is needed: the serializer creates each object and
' sets its properties while reading, then reads them back while writing. Attributes on the
' properties decide the XML shape, including element names, flat or wrapped arrays, schema data
' types carried in strings, and whether a Nothing value is left out or written as an explicit nil
' element. typePersonDateOfBirth is the one class with ShouldSerialize methods, which the
' serializer checks so it can drop unset parts of a birth date.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

''' <summary>
''' Document root for the crash XML. XmlRoot and XmlType both place it in the schema's namespace, so
''' a document whose root element lacks that namespace is rejected on deserialization. AnonymousType
''' means the schema declares this element's type inline rather than as a reusable named type.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd", IsNullable:=false)>  _
Public Class Crashes
    
    ''' <summary>
    ''' Starts as Nothing. Preamble has no XmlElement attribute, so while it stays Nothing no
    ''' Preamble element is written, rather than an empty or nil one.
    ''' </summary>
    Private preambleField As typePreamble
    
    ''' <summary>
    ''' Backing array for the Crash property; the array's length is the number of Crash elements
    ''' written.
    ''' </summary>
    Private crashField() As CrashesCrash
    
    Public Property Preamble() As typePreamble
        Get
            Return Me.preambleField
        End Get
        Set
            Me.preambleField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlElement on an array property gives a flat list: each entry becomes its own Crash element
    ''' directly under the root, with no wrapper. For example, a three-entry array is written as
    ''' three sibling Crash elements, and reading keeps them in document order.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Crash")>  _
    Public Property Crash() As CrashesCrash()
        Get
            ' Returns the stored array itself, not a copy, so replacing an entry through the
            ' returned array also changes this object.
            Return Me.crashField
        End Get
        Set
            Me.crashField = value
        End Set
    End Property
End Class

''' <summary>
''' Named schema type (not anonymous) that groups the originator, statistics and options sections of
''' the preamble. None of its properties has an XmlElement attribute, so a section left as Nothing
''' is simply left out when writing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typePreamble
    
    ''' <summary>
    ''' The three section fields below default to Nothing; the serializer fills only the sections
    ''' that appear in the input.
    ''' </summary>
    Private documentOriginatorField As typePreambleDocumentOriginator
    
    Private documentStatisticsField As typePreambleDocumentStatistics
    
    Private documentOptionsField As typePreambleDocumentOptions
    
    Public Property DocumentOriginator() As typePreambleDocumentOriginator
        Get
            Return Me.documentOriginatorField
        End Get
        Set
            Me.documentOriginatorField = value
        End Set
    End Property
    
    Public Property DocumentStatistics() As typePreambleDocumentStatistics
        Get
            Return Me.documentStatisticsField
        End Get
        Set
            Me.documentStatisticsField = value
        End Set
    End Property
    
    Public Property DocumentOptions() As typePreambleDocumentOptions
        Get
            Return Me.documentOptionsField
        End Get
        Set
            Me.documentOptionsField = value
        End Set
    End Property
End Class

''' <summary>
''' Identifies who sent the document: a transmitter ID plus any number of e-mail address elements.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typePreambleDocumentOriginator
    
    ''' <summary>
    ''' Plain string with no nullability setting, so Nothing means no TransmitterID element is
    ''' written.
    ''' </summary>
    Private transmitterIDField As String
    
    ''' <summary>
    ''' Typed as Object rather than String, so the array can hold whatever the serializer builds for
    ''' each address element.
    ''' </summary>
    Private transmitterEmailAddressField() As Object
    
    Public Property TransmitterID() As String
        Get
            Return Me.transmitterIDField
        End Get
        Set
            Me.transmitterIDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Flat repeated TransmitterEmailAddress elements with no wrapper. Because entries are typed
    ''' Object, the serializer tags written values with an xsi:type attribute, and code reading this
    ''' array should check each entry's runtime type instead of assuming String.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("TransmitterEmailAddress")>  _
    Public Property TransmitterEmailAddress() As Object()
        Get
            Return Me.transmitterEmailAddressField
        End Get
        Set
            Me.transmitterEmailAddressField = value
        End Set
    End Property
End Class

''' <summary>
''' Motor-vehicle record that nests the general vehicle details (typeVehicle) and adds registration,
''' insurance, carrier, trailer, weight and hazardous-material data. Most properties use
''' IsNullable:=true, so an unset value is written as an empty element marked xsi:nil="true" instead
''' of being left out. InsurancePolicy is the exception.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeMotorVehicle
    
    ''' <summary>
    ''' General vehicle details live in a separate typeVehicle object, so this class only adds the
    ''' fields that are specific to motor vehicles.
    ''' </summary>
    Private vehicleInformationField As typeVehicle
    
    Private motorVehicleRegistrationStateAndYearField As typeMotorVehicleMotorVehicleRegistrationStateAndYear
    
    Private motorVehicleLicensePlateNumberField As String
    
    ''' <summary>
    ''' Nullable(Of Boolean) gives three states: True, False, or Nothing when the report leaves the
    ''' answer blank. Nothing is written as a nil element.
    ''' </summary>
    Private motorVehicleRegistrationWasInvalidField As System.Nullable(Of Boolean)
    
    Private motorVehicleRegistrationPlateWasMissingField As System.Nullable(Of Boolean)
    
    ''' <summary>
    ''' Nullable(Of T) needs a value type, so the body-type type is a structure or enum. Wrapping it
    ''' keeps an unset value apart from that type's default value.
    ''' </summary>
    Private vehicleBodyTypeField As System.Nullable(Of typeMotorVehicleVehicleBodyType)
    
    Private busUseField As System.Nullable(Of typeMotorVehicleBusUse)
    
    Private insurancePolicyField As typeMotorVehicleInsurancePolicy
    
    Private motorCarrierIdentificationField As typeMotorVehicleMotorCarrierIdentification
    
    Private powerUnitInformationField As typeMotorVehiclePowerUnitInformation
    
    ''' <summary>
    ''' Zero or more trailers per vehicle, written flat (see TrailerInformation).
    ''' </summary>
    Private trailerInformationField() As typeMotorVehicleTrailerInformation
    
    ''' <summary>
    ''' The weight rating, configuration and cargo body fields below use the same Nullable wrapping,
    ''' so Nothing means "not reported" and is written as nil.
    ''' </summary>
    Private grossVehicleWeightRatingField As System.Nullable(Of typeMotorVehicleGrossVehicleWeightRating)
    
    Private vehicleConfigurationField As System.Nullable(Of typeMotorVehicleVehicleConfiguration)
    
    Private cargoBodyTypeField As System.Nullable(Of typeMotorVehicleCargoBodyType)
    
    Private hazardousMaterialsField As typeMotorVehicleHazardousMaterials
    
    ''' <summary>
    ''' Marked IsNullable, so a vehicle with no VehicleInformation still gets a VehicleInformation
    ''' element, marked nil.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property VehicleInformation() As typeVehicle
        Get
            Return Me.vehicleInformationField
        End Get
        Set
            Me.vehicleInformationField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property MotorVehicleRegistrationStateAndYear() As typeMotorVehicleMotorVehicleRegistrationStateAndYear
        Get
            Return Me.motorVehicleRegistrationStateAndYearField
        End Get
        Set
            Me.motorVehicleRegistrationStateAndYearField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Plate number kept as free text with no format check here; Nothing is written as a nil
    ''' element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property MotorVehicleLicensePlateNumber() As String
        Get
            Return Me.motorVehicleLicensePlateNumberField
        End Get
        Set
            Me.motorVehicleLicensePlateNumberField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property MotorVehicleRegistrationWasInvalid() As System.Nullable(Of Boolean)
        Get
            Return Me.motorVehicleRegistrationWasInvalidField
        End Get
        Set
            Me.motorVehicleRegistrationWasInvalidField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property MotorVehicleRegistrationPlateWasMissing() As System.Nullable(Of Boolean)
        Get
            Return Me.motorVehicleRegistrationPlateWasMissingField
        End Get
        Set
            Me.motorVehicleRegistrationPlateWasMissingField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property VehicleBodyType() As System.Nullable(Of typeMotorVehicleVehicleBodyType)
        Get
            Return Me.vehicleBodyTypeField
        End Get
        Set
            Me.vehicleBodyTypeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property BusUse() As System.Nullable(Of typeMotorVehicleBusUse)
        Get
            Return Me.busUseField
        End Get
        Set
            Me.busUseField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The only property in this class without IsNullable, so a Nothing policy is left out of the
    ''' XML rather than written as nil.
    ''' </summary>
    Public Property InsurancePolicy() As typeMotorVehicleInsurancePolicy
        Get
            Return Me.insurancePolicyField
        End Get
        Set
            Me.insurancePolicyField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property MotorCarrierIdentification() As typeMotorVehicleMotorCarrierIdentification
        Get
            Return Me.motorCarrierIdentificationField
        End Get
        Set
            Me.motorCarrierIdentificationField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property PowerUnitInformation() As typeMotorVehiclePowerUnitInformation
        Get
            Return Me.powerUnitInformationField
        End Get
        Set
            Me.powerUnitInformationField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Flat list of TrailerInformation elements. With IsNullable set, a Nothing entry inside the
    ''' array is written as a nil TrailerInformation element. If the array itself is Nothing, no
    ''' TrailerInformation elements are written.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("TrailerInformation", IsNullable:=true)>  _
    Public Property TrailerInformation() As typeMotorVehicleTrailerInformation()
        Get
            Return Me.trailerInformationField
        End Get
        Set
            Me.trailerInformationField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property GrossVehicleWeightRating() As System.Nullable(Of typeMotorVehicleGrossVehicleWeightRating)
        Get
            Return Me.grossVehicleWeightRatingField
        End Get
        Set
            Me.grossVehicleWeightRatingField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property VehicleConfiguration() As System.Nullable(Of typeMotorVehicleVehicleConfiguration)
        Get
            Return Me.vehicleConfigurationField
        End Get
        Set
            Me.vehicleConfigurationField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property CargoBodyType() As System.Nullable(Of typeMotorVehicleCargoBodyType)
        Get
            Return Me.cargoBodyTypeField
        End Get
        Set
            Me.cargoBodyTypeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HazardousMaterials() As typeMotorVehicleHazardousMaterials
        Get
            Return Me.hazardousMaterialsField
        End Get
        Set
            Me.hazardousMaterialsField = value
        End Set
    End Property
End Class

''' <summary>
''' Per-vehicle crash details: identity, occupants, roadway and traffic control, actions, damage,
''' event sequence, towing, contributing circumstances and ownership. Numeric schema values such as
''' model year, occupant count and lane count are held as strings. Most properties write Nothing as
''' a nil element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeVehicle
    
    ''' <summary>
    ''' Free-text identification number; the setter accepts any string, including Nothing.
    ''' </summary>
    Private vehicleIdentificationNumberField As String
    
    Private vehicleUnitTypeAndNumberField As typeVehicleVehicleUnitTypeAndNumber
    
    Private vehicleMakeField As String
    
    ''' <summary>
    ''' Model year is kept as text even though the schema types it as a positive integer (see
    ''' VehicleModelYear).
    ''' </summary>
    Private vehicleModelYearField As String
    
    Private vehicleModelField As String
    
    Private vehicleColorField As String
    
    Private vehicleOwnerInformationSameAsDriverField As System.Nullable(Of Boolean)
    
    ''' <summary>
    ''' Occupant count held as a string; it must be parsed before any arithmetic.
    ''' </summary>
    Private totalOccupantsInVehicleField As String
    
    Private specialFunctionOfVehicleInOperationField As System.Nullable(Of typeVehicleSpecialFunctionOfVehicleInOperation)
    
    Private emergencyVehicleUseField As System.Nullable(Of typeVehicleEmergencyVehicleUse)
    
    Private postedStatutorySpeedLimitField As System.Nullable(Of typeVehiclePostedStatutorySpeedLimit)
    
    ''' <summary>
    ''' Reference-typed section; like the other class-typed fields here it stays Nothing until set
    ''' or read from XML.
    ''' </summary>
    Private directionOfTravelBeforeCrashField As typeVehicleDirectionOfTravelBeforeCrash
    
    Private trafficwayDescriptionField As System.Nullable(Of typeVehicleTrafficwayDescription)
    
    Private totalLanesInRoadwayField As String
    
    Private roadwayAlignmentAndGradeField As typeVehicleRoadwayAlignmentAndGrade
    
    Private trafficControlDeviceField As typeVehicleTrafficControlDevice
    
    Private vehicleActionField As System.Nullable(Of typeVehicleVehicleAction)
    
    Private vehicleDamageField As typeVehicleVehicleDamage
    
    ''' <summary>
    ''' Ordered events for this vehicle. Each entry is Nullable, so one slot in the sequence can be
    ''' Nothing while the others hold values.
    ''' </summary>
    Private sequenceOfEventsField() As System.Nullable(Of typeVehicleEvent)
    
    Private mostHarmfulEventForThisVehicleField As typeVehicleMostHarmfulEventForThisVehicle
    
    ''' <summary>
    ''' Three-state flag. Its property has no XmlElement attribute, unlike most of its neighbours.
    ''' </summary>
    Private hitAndRunStatusField As System.Nullable(Of Boolean)
    
    Private towedField As System.Nullable(Of typeVehicleTowed)
    
    Private towedToField As String
    
    ''' <summary>
    ''' Zero or more contributing-circumstance codes, each Nullable so an individual slot can be
    ''' empty.
    ''' </summary>
    Private contributingCircumstancesVehicleField() As System.Nullable(Of typeVehicleContributingCircumstancesVehicle)
    
    Private vehicleOwnerInformationField As typeVehicleVehicleOwnerInformation
    
    Private wasSerialNumberRemovedField As System.Nullable(Of Boolean)
    
    Private wereBikeLanesOrSharrowsPresentField As System.Nullable(Of Boolean)
    
    Private roadwayOnWhichVehicleWasTravelingField As typeVehicleRoadwayOnWhichVehicleWasTraveling
    
    ''' <summary>
    ''' Zero or more property-damage records, written flat (see PropertyDamage).
    ''' </summary>
    Private propertyDamageField() As typeVehiclePropertyDamage
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property VehicleIdentificationNumber() As String
        Get
            Return Me.vehicleIdentificationNumberField
        End Get
        Set
            Me.vehicleIdentificationNumberField = value
        End Set
    End Property
    
    ''' <summary>
    ''' No XmlElement attribute, so a Nothing unit type and number is left out of the output rather
    ''' than written as nil.
    ''' </summary>
    Public Property VehicleUnitTypeAndNumber() As typeVehicleVehicleUnitTypeAndNumber
        Get
            Return Me.vehicleUnitTypeAndNumberField
        End Get
        Set
            Me.vehicleUnitTypeAndNumberField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property VehicleMake() As String
        Get
            Return Me.vehicleMakeField
        End Get
        Set
            Me.vehicleMakeField = value
        End Set
    End Property
    
    ''' <summary>
    ''' DataType positiveInteger sets the XSD type for the element, but the value stays a String and
    ''' is written as given. Code that needs a number must parse it. With Option Strict Off, an
    ''' implicit conversion compiles but throws at run time on text that is not numeric.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="positiveInteger", IsNullable:=true)>  _
    Public Property VehicleModelYear() As String
        Get
            Return Me.vehicleModelYearField
        End Get
        Set
            Me.vehicleModelYearField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property VehicleModel() As String
        Get
            Return Me.vehicleModelField
        End Get
        Set
            Me.vehicleModelField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property VehicleColor() As String
        Get
            Return Me.vehicleColorField
        End Get
        Set
            Me.vehicleColorField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property VehicleOwnerInformationSameAsDriver() As System.Nullable(Of Boolean)
        Get
            Return Me.vehicleOwnerInformationSameAsDriverField
        End Get
        Set
            Me.vehicleOwnerInformationSameAsDriverField = value
        End Set
    End Property
    
    ''' <summary>
    ''' nonNegativeInteger allows zero, unlike positiveInteger above, so "0" occupants is a legal
    ''' schema value, though it is still held as text.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger", IsNullable:=true)>  _
    Public Property TotalOccupantsInVehicle() As String
        Get
            Return Me.totalOccupantsInVehicleField
        End Get
        Set
            Me.totalOccupantsInVehicleField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property SpecialFunctionOfVehicleInOperation() As System.Nullable(Of typeVehicleSpecialFunctionOfVehicleInOperation)
        Get
            Return Me.specialFunctionOfVehicleInOperationField
        End Get
        Set
            Me.specialFunctionOfVehicleInOperationField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property EmergencyVehicleUse() As System.Nullable(Of typeVehicleEmergencyVehicleUse)
        Get
            Return Me.emergencyVehicleUseField
        End Get
        Set
            Me.emergencyVehicleUseField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property PostedStatutorySpeedLimit() As System.Nullable(Of typeVehiclePostedStatutorySpeedLimit)
        Get
            Return Me.postedStatutorySpeedLimitField
        End Get
        Set
            Me.postedStatutorySpeedLimitField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property DirectionOfTravelBeforeCrash() As typeVehicleDirectionOfTravelBeforeCrash
        Get
            Return Me.directionOfTravelBeforeCrashField
        End Get
        Set
            Me.directionOfTravelBeforeCrashField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property TrafficwayDescription() As System.Nullable(Of typeVehicleTrafficwayDescription)
        Get
            Return Me.trafficwayDescriptionField
        End Get
        Set
            Me.trafficwayDescriptionField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Lane count as text, with the same parsing caveat as TotalOccupantsInVehicle.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger", IsNullable:=true)>  _
    Public Property TotalLanesInRoadway() As String
        Get
            Return Me.totalLanesInRoadwayField
        End Get
        Set
            Me.totalLanesInRoadwayField = value
        End Set
    End Property
    
    ''' <summary>
    ''' This property and TrafficControlDevice carry no attribute, so when they are Nothing they are
    ''' left out of the output rather than written as nil.
    ''' </summary>
    Public Property RoadwayAlignmentAndGrade() As typeVehicleRoadwayAlignmentAndGrade
        Get
            Return Me.roadwayAlignmentAndGradeField
        End Get
        Set
            Me.roadwayAlignmentAndGradeField = value
        End Set
    End Property
    
    Public Property TrafficControlDevice() As typeVehicleTrafficControlDevice
        Get
            Return Me.trafficControlDeviceField
        End Get
        Set
            Me.trafficControlDeviceField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property VehicleAction() As System.Nullable(Of typeVehicleVehicleAction)
        Get
            Return Me.vehicleActionField
        End Get
        Set
            Me.vehicleActionField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property VehicleDamage() As typeVehicleVehicleDamage
        Get
            Return Me.vehicleDamageField
        End Get
        Set
            Me.vehicleDamageField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlArray and XmlArrayItem give a wrapped list: a SequenceOfEvents element with one Event
    ''' child per entry, in array order. For example, two entries are written as one wrapper holding
    ''' two Event elements. IsNullable on XmlArray means a Nothing array is written as a nil
    ''' SequenceOfEvents element.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute("Event")>  _
    Public Property SequenceOfEvents() As System.Nullable(Of typeVehicleEvent)()
        Get
            Return Me.sequenceOfEventsField
        End Get
        Set
            Me.sequenceOfEventsField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property MostHarmfulEventForThisVehicle() As typeVehicleMostHarmfulEventForThisVehicle
        Get
            Return Me.mostHarmfulEventForThisVehicleField
        End Get
        Set
            Me.mostHarmfulEventForThisVehicleField = value
        End Set
    End Property
    
    ''' <summary>
    ''' No XmlElement attribute, so this property does not use the explicit IsNullable setting its
    ''' neighbours have.
    ''' </summary>
    Public Property HitAndRunStatus() As System.Nullable(Of Boolean)
        Get
            Return Me.hitAndRunStatusField
        End Get
        Set
            Me.hitAndRunStatusField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property Towed() As System.Nullable(Of typeVehicleTowed)
        Get
            Return Me.towedField
        End Get
        Set
            Me.towedField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property TowedTo() As String
        Get
            Return Me.towedToField
        End Get
        Set
            Me.towedToField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Flat list: each entry becomes its own ContributingCircumstancesVehicle element, and a
    ''' Nothing entry becomes a nil element because IsNullable is set.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("ContributingCircumstancesVehicle", IsNullable:=true)>  _
    Public Property ContributingCircumstancesVehicle() As System.Nullable(Of typeVehicleContributingCircumstancesVehicle)()
        Get
            Return Me.contributingCircumstancesVehicleField
        End Get
        Set
            Me.contributingCircumstancesVehicleField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Owner details with no XmlElement attribute, so the element is left out while this is
    ''' Nothing. The related VehicleOwnerInformationSameAsDriver flag is a separate field and is not
    ''' checked against this one.
    ''' </summary>
    Public Property VehicleOwnerInformation() As typeVehicleVehicleOwnerInformation
        Get
            Return Me.vehicleOwnerInformationField
        End Get
        Set
            Me.vehicleOwnerInformationField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property WasSerialNumberRemoved() As System.Nullable(Of Boolean)
        Get
            Return Me.wasSerialNumberRemovedField
        End Get
        Set
            Me.wasSerialNumberRemovedField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property WereBikeLanesOrSharrowsPresent() As System.Nullable(Of Boolean)
        Get
            Return Me.wereBikeLanesOrSharrowsPresentField
        End Get
        Set
            Me.wereBikeLanesOrSharrowsPresentField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Roadway section with no nullability setting; Nothing means it is left out.
    ''' </summary>
    Public Property RoadwayOnWhichVehicleWasTraveling() As typeVehicleRoadwayOnWhichVehicleWasTraveling
        Get
            Return Me.roadwayOnWhichVehicleWasTravelingField
        End Get
        Set
            Me.roadwayOnWhichVehicleWasTravelingField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Flat PropertyDamage elements, one per entry, with Nothing entries written as nil elements.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("PropertyDamage", IsNullable:=true)>  _
    Public Property PropertyDamage() As typeVehiclePropertyDamage()
        Get
            Return Me.propertyDamageField
        End Get
        Set
            Me.propertyDamageField = value
        End Set
    End Property
End Class

''' <summary>
''' Pairs a unit type with a unit number for a vehicle. Neither property is marked nullable, so a
''' part that is Nothing is left out of the output.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeVehicleVehicleUnitTypeAndNumber
    
    Private unitTypeField As typeVehicleVehicleUnitTypeAndNumberUnitType
    
    Private unitNumberField As String
    
    Public Property UnitType() As typeVehicleVehicleUnitTypeAndNumberUnitType
        Get
            Return Me.unitTypeField
        End Get
        Set
            Me.unitTypeField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Unit number is a nonNegativeInteger in the schema but held as a String; compare numerically
    ''' only after parsing, because string order puts "10" before "9".
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property UnitNumber() As String
        Get
            Return Me.unitNumberField
        End Get
        Set
            Me.unitNumberField = value
        End Set
    End Property
End Class

''' <summary>
''' One person involved in a crash: identity, contact details, injury, licence, violations,
''' conditions, alcohol and drug tests, medical transport and officer action. Properties without
''' IsNullable, such as PersonID and NameOfPerson, are left out when Nothing, while those marked
''' IsNullable are written as nil.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typePerson
    
    ''' <summary>
    ''' Positive-integer identifier held as text (see PersonID).
    ''' </summary>
    Private personIDField As String
    
    Private nameOfPersonField As String
    
    Private dateOfBirthField As typePersonDateOfBirth
    
    Private genderField As typePersonGender
    
    Private personTypeField As typePersonPersonType
    
    Private addressOfPersonField As typePhysicalAddress
    
    Private electronicMailAddressField As String
    
    Private telephoneField As String
    
    Private injuryStatusField As System.Nullable(Of typePersonInjuryStatus)
    
    Private driversLicenseField As typePersonDriversLicense
    
    ''' <summary>
    ''' Violation codes as plain strings; there is no check here that they match any statute list.
    ''' </summary>
    Private violationStatutesField() As String
    
    ''' <summary>
    ''' Condition codes; each entry is Nullable, so an individual slot can be empty.
    ''' </summary>
    Private conditionOfPersonAtTimeOfCrashField() As System.Nullable(Of typePersonConditionCode)
    
    Private alcoholTestField As typePersonAlcoholTest
    
    Private drugTestField As typePersonDrugTest
    
    Private transportedToFirstMedicalFacilityByField As typePersonTransportedToFirstMedicalFacilityBy
    
    Private actionTakenByOfficerField As System.Nullable(Of typePersonActionTakenByOfficer)
    
    ''' <summary>
    ''' PersonID is typed positiveInteger in the schema but kept as a String and written as given;
    ''' it has no IsNullable, so Nothing leaves the element out.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="positiveInteger")>  _
    Public Property PersonID() As String
        Get
            Return Me.personIDField
        End Get
        Set
            Me.personIDField = value
        End Set
    End Property
    
    Public Property NameOfPerson() As String
        Get
            Return Me.nameOfPersonField
        End Get
        Set
            Me.nameOfPersonField = value
        End Set
    End Property
    
    Public Property DateOfBirth() As typePersonDateOfBirth
        Get
            Return Me.dateOfBirthField
        End Get
        Set
            Me.dateOfBirthField = value
        End Set
    End Property
    
    Public Property Gender() As typePersonGender
        Get
            Return Me.genderField
        End Get
        Set
            Me.genderField = value
        End Set
    End Property
    
    Public Property PersonType() As typePersonPersonType
        Get
            Return Me.personTypeField
        End Get
        Set
            Me.personTypeField = value
        End Set
    End Property
    
    Public Property AddressOfPerson() As typePhysicalAddress
        Get
            Return Me.addressOfPersonField
        End Get
        Set
            Me.addressOfPersonField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Contact fields such as e-mail and telephone are free text and are written as nil when
    ''' Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property ElectronicMailAddress() As String
        Get
            Return Me.electronicMailAddressField
        End Get
        Set
            Me.electronicMailAddressField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property Telephone() As String
        Get
            Return Me.telephoneField
        End Get
        Set
            Me.telephoneField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property InjuryStatus() As System.Nullable(Of typePersonInjuryStatus)
        Get
            Return Me.injuryStatusField
        End Get
        Set
            Me.injuryStatusField = value
        End Set
    End Property
    
    Public Property DriversLicense() As typePersonDriversLicense
        Get
            Return Me.driversLicenseField
        End Get
        Set
            Me.driversLicenseField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlArrayItem without XmlArray still gives a wrapped list: a ViolationStatutes element
    ''' holding one ViolationCode child per string. For example, two codes are written as one
    ''' wrapper with two ViolationCode children.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("ViolationCode")>  _
    Public Property ViolationStatutes() As String()
        Get
            Return Me.violationStatutesField
        End Get
        Set
            Me.violationStatutesField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Same wrapped layout: a ConditionOfPersonAtTimeOfCrash wrapper with one ConditionCode child
    ''' per entry.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("ConditionCode")>  _
    Public Property ConditionOfPersonAtTimeOfCrash() As System.Nullable(Of typePersonConditionCode)()
        Get
            Return Me.conditionOfPersonAtTimeOfCrashField
        End Get
        Set
            Me.conditionOfPersonAtTimeOfCrashField = value
        End Set
    End Property
    
    Public Property AlcoholTest() As typePersonAlcoholTest
        Get
            Return Me.alcoholTestField
        End Get
        Set
            Me.alcoholTestField = value
        End Set
    End Property
    
    Public Property DrugTest() As typePersonDrugTest
        Get
            Return Me.drugTestField
        End Get
        Set
            Me.drugTestField = value
        End Set
    End Property
    
    Public Property TransportedToFirstMedicalFacilityBy() As typePersonTransportedToFirstMedicalFacilityBy
        Get
            Return Me.transportedToFirstMedicalFacilityByField
        End Get
        Set
            Me.transportedToFirstMedicalFacilityByField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Officer action is Nullable, so "no action recorded" (Nothing) stays distinct from any
    ''' defined action value and is written as nil.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property ActionTakenByOfficer() As System.Nullable(Of typePersonActionTakenByOfficer)
        Get
            Return Me.actionTakenByOfficerField
        End Get
        Set
            Me.actionTakenByOfficerField = value
        End Set
    End Property
End Class

''' <summary>
''' Birth information in three optional parts: an exact date, an "unknown" flag and an age. Each
''' part has a ShouldSerialize method, so unset parts are left out instead of being written as nil
''' elements.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typePersonDateOfBirth
    
    Private birthDateField As System.Nullable(Of Date)
    
    Private birthDateIsUnknownField As System.Nullable(Of Boolean)
    
    Private ageField As String
    
    ''' <summary>
    ''' XmlSerializer looks for a public method named ShouldSerialize followed by the property name,
    ''' and skips the element when it returns False. Returning HasValue means a Nothing BirthDate is
    ''' left out completely, which overrides the IsNullable:=true on the property.
    ''' </summary>
    Public Function ShouldSerializeBirthDate() As Boolean
        Return birthDateField.HasValue
    End Function
    
    ''' <summary>
    ''' Same rule for the unknown flag: the element is written only when the flag holds True or
    ''' False.
    ''' </summary>
    Public Function ShouldSerializeBirthDateIsUnknown() As Boolean
        Return birthDateIsUnknownField.HasValue
    End Function
    
    ''' <summary>
    ''' Age is a reference-type string, so the test is against Nothing rather than HasValue. For
    ''' example, with BirthDate unset and Age "42", only an Age element is written.
    ''' </summary>
    Public Function ShouldSerializeAge() As Boolean
        Return ageField IsNot Nothing
    End Function
    
    ''' <summary>
    ''' DataType date writes only the calendar part (for example 1980-05-17), so any time of day in
    ''' the Date value is dropped when written.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date", IsNullable:=true)>  _
    Public Property BirthDate() As System.Nullable(Of Date)
        Get
            Return Me.birthDateField
        End Get
        Set
            Me.birthDateField = value
        End Set
    End Property
    
    ''' <summary>
    ''' DataType boolean writes the schema's lowercase true or false forms.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="boolean", IsNullable:=true)>  _
    Public Property BirthDateIsUnknown() As System.Nullable(Of Boolean)
        Get
            Return Me.birthDateIsUnknownField
        End Get
        Set
            Me.birthDateIsUnknownField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Age is typed integer in the schema but held as text; the ShouldSerializeAge check is what
    ''' keeps a Nothing age out of the output.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", IsNullable:=true)>  _
    Public Property Age() As String
        Get
            Return Me.ageField
        End Get
        Set
            Me.ageField = value
        End Set
    End Property
End Class

''' <summary>
''' Postal address. Street, city and postal code are free text; state and country are Nullable value
''' types, and every part is written as nil when Nothing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typePhysicalAddress
    
    Private streetAddressOrPostOfficeBoxField As String
    
    Private cityField As String
    
    ''' <summary>
    ''' Nullable so a missing state stays distinct from the state type's default value.
    ''' </summary>
    Private stateCodeField As System.Nullable(Of typePhysicalAddressStateCode)
    
    Private countryNameField As System.Nullable(Of typePhysicalAddressCountryName)
    
    ''' <summary>
    ''' Postal code kept as text, so leading zeros are not lost.
    ''' </summary>
    Private postalCodeField As String
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property StreetAddressOrPostOfficeBox() As String
        Get
            Return Me.streetAddressOrPostOfficeBoxField
        End Get
        Set
            Me.streetAddressOrPostOfficeBoxField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property City() As String
        Get
            Return Me.cityField
        End Get
        Set
            Me.cityField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property StateCode() As System.Nullable(Of typePhysicalAddressStateCode)
        Get
            Return Me.stateCodeField
        End Get
        Set
            Me.stateCodeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property CountryName() As System.Nullable(Of typePhysicalAddressCountryName)
        Get
            Return Me.countryNameField
        End Get
        Set
            Me.countryNameField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property PostalCode() As String
        Get
            Return Me.postalCodeField
        End Get
        Set
            Me.postalCodeField = value
        End Set
    End Property
End Class

''' <summary>
''' Licence details: jurisdiction, issuing authority and a nested number, class and endorsements
''' record. The nested record has no XmlElement attribute, so it is left out when Nothing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typePersonDriversLicense
    
    Private driverLicenseJurisdictionField As System.Nullable(Of typePersonDriversLicenseDriverLicenseJurisdiction)
    
    Private driversLicenseIssuedByField As String
    
    Private driverLicenseNumberClassAndEndorsementsField As typePersonDriversLicenseDriverLicenseNumberClassAndEndorsements
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property DriverLicenseJurisdiction() As System.Nullable(Of typePersonDriversLicenseDriverLicenseJurisdiction)
        Get
            Return Me.driverLicenseJurisdictionField
        End Get
        Set
            Me.driverLicenseJurisdictionField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property DriversLicenseIssuedBy() As String
        Get
            Return Me.driversLicenseIssuedByField
        End Get
        Set
            Me.driversLicenseIssuedByField = value
        End Set
    End Property
    
    Public Property DriverLicenseNumberClassAndEndorsements() As typePersonDriversLicenseDriverLicenseNumberClassAndEndorsements
        Get
            Return Me.driverLicenseNumberClassAndEndorsementsField
        End Get
        Set
            Me.driverLicenseNumberClassAndEndorsementsField = value
        End Set
    End Property
End Class

''' <summary>
''' Licence number, class, commercial-licence status and endorsements. Class and commercial status
''' are Nullable value types; endorsements form a flat list.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typePersonDriversLicenseDriverLicenseNumberClassAndEndorsements
    
    Private licenseNumberField As String
    
    Private classField As System.Nullable(Of typePersonDriversLicenseDriverLicenseNumberClassAndEndorsementsClass)
    
    Private commercialDriverLicenseField As System.Nullable(Of typePersonDriversLicenseDriverLicenseNumberClassAndEndorsementsCommercialDriverLicense)
    
    Private endorsementsField() As System.Nullable(Of typePersonDriversLicenseDriverLicenseNumberClassAndEndorsementsEndorsements)
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property LicenseNumber() As String
        Get
            Return Me.licenseNumberField
        End Get
        Set
            Me.licenseNumberField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Brackets escape the VB keyword Class; the serializer still uses the plain element name
    ''' "Class".
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property [Class]() As System.Nullable(Of typePersonDriversLicenseDriverLicenseNumberClassAndEndorsementsClass)
        Get
            Return Me.classField
        End Get
        Set
            Me.classField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property CommercialDriverLicense() As System.Nullable(Of typePersonDriversLicenseDriverLicenseNumberClassAndEndorsementsCommercialDriverLicense)
        Get
            Return Me.commercialDriverLicenseField
        End Get
        Set
            Me.commercialDriverLicenseField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Flat list: each entry becomes its own Endorsements element, with no wrapper, and a Nothing
    ''' entry is written as a nil element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Endorsements", IsNullable:=true)>  _
    Public Property Endorsements() As System.Nullable(Of typePersonDriversLicenseDriverLicenseNumberClassAndEndorsementsEndorsements)()
        Get
            Return Me.endorsementsField
        End Get
        Set
            Me.endorsementsField = value
        End Set
    End Property
End Class

''' <summary>
''' Alcohol test outcome as two independent Nullable values, test status and test type. Nothing here
''' checks that a test type is present only when a test was given.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typePersonAlcoholTest
    
    Private testStatusField As System.Nullable(Of typePersonAlcoholTestTestStatus)
    
    Private typeOfTestField As System.Nullable(Of typePersonAlcoholTestTypeOfTest)
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property TestStatus() As System.Nullable(Of typePersonAlcoholTestTestStatus)
        Get
            Return Me.testStatusField
        End Get
        Set
            Me.testStatusField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property TypeOfTest() As System.Nullable(Of typePersonAlcoholTestTypeOfTest)
        Get
            Return Me.typeOfTestField
        End Get
        Set
            Me.typeOfTestField = value
        End Set
    End Property
End Class
