' Plain data classes that XmlSerializer maps to and from the elements of a crash-report XML
' document. They cover drug tests, medical transport, vehicle circumstances and damage, owners,
' insurance, motor carriers, trailers, hazardous materials, witnesses and nonmotorists. Each class
' only keeps values in private backing fields behind public properties, and no code here
' validates, converts or links instances, so all shaping rules live in the serialization
' attributes. Nested objects such as typePhysicalAddress and typePerson form a tree that the
' serializer walks, writing one child element per property, with the property name as the element
' name unless an attribute gives another.
Imports System.Xml.Serialization

''' <summary>
''' AnonymousType marks this class as the inline content of an enclosing element, so it is written
''' without its own type name or an xsi:type attribute. DebuggerStepThrough makes the debugger step
''' over these accessors, and DesignerCategory "code" keeps the class opening in the code editor.
''' Serializable also allows the object to be copied by the runtime's binary formatter.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typePersonDrugTest

	''' <summary>
	''' Nullable so that "no value" stays distinct from the enum's first member. With IsNullable on
	''' the property, Nothing is written as an element marked xsi:nil instead of being left out, and
	''' reading such an element gives Nothing back.
	''' </summary>
	Private testStatusField As System.Nullable(Of typePersonDrugTestTestStatus)

	''' <summary>
	''' Independent of TestStatus; either can be set, cleared or nil on its own.
	''' </summary>
	Private typeOfTestField As System.Nullable(Of typePersonDrugTestTypeOfTest)

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property TestStatus() As System.Nullable(Of typePersonDrugTestTestStatus)
		Get
			Return Me.testStatusField
		End Get
		Set
			Me.testStatusField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property TypeOfTest() As System.Nullable(Of typePersonDrugTestTypeOfTest)
		Get
			Return Me.typeOfTestField
		End Get
		Set
			Me.typeOfTestField = value
		End Set
	End Property
End Class

''' <summary>
''' Records how a person reached care: an enum for the transport source plus three strings. No
''' length, format or cross-field checks are applied here, so a company name can be stored even when
''' TransportSource is Nothing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typePersonTransportedToFirstMedicalFacilityBy

	Private transportSourceField As System.Nullable(Of typePersonTransportedToFirstMedicalFacilityByTransportSource)

	''' <summary>
	''' Nillable string: Nothing is written as a nil element, while a zero-length string is written
	''' as an element with no content and no nil marker, so the two cases read back differently.
	''' </summary>
	Private eMSCompanyNameField As String

	Private eMSResponseRunNumberField As String

	Private nameOfIntendedReceivingFacilityField As String

	''' <summary>
	''' Nothing here writes a nil TransportSource element; set a value to write the enum's name as
	''' the element text.
	''' </summary>
	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property TransportSource() As System.Nullable(Of typePersonTransportedToFirstMedicalFacilityByTransportSource)
		Get
			Return Me.transportSourceField
		End Get
		Set
			Me.transportSourceField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property EMSCompanyName() As String
		Get
			Return Me.eMSCompanyNameField
		End Get
		Set
			Me.eMSCompanyNameField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property EMSResponseRunNumber() As String
		Get
			Return Me.eMSResponseRunNumberField
		End Get
		Set
			Me.eMSResponseRunNumberField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property NameOfIntendedReceivingFacility() As String
		Get
			Return Me.nameOfIntendedReceivingFacilityField
		End Get
		Set
			Me.nameOfIntendedReceivingFacilityField = value
		End Set
	End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeVehicleDirectionOfTravelBeforeCrash

	''' <summary>
	''' Pairs a direction enum with an unknown flag. Nothing stops both from being set at once, so
	''' any rule that they exclude each other has to be kept by the code that fills or reads this
	''' object.
	''' </summary>
	Private logDirectionField As System.Nullable(Of typeVehicleDirectionOfTravelBeforeCrashLogDirection)

	''' <summary>
	''' Tri-state flag: True, False, or Nothing, which serializes as a nil element rather than as
	''' false.
	''' </summary>
	Private directionIsUnknownField As System.Nullable(Of Boolean)

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property LogDirection() As System.Nullable(Of typeVehicleDirectionOfTravelBeforeCrashLogDirection)
		Get
			Return Me.logDirectionField
		End Get
		Set
			Me.logDirectionField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property DirectionIsUnknown() As System.Nullable(Of Boolean)
		Get
			Return Me.directionIsUnknownField
		End Get
		Set
			Me.directionIsUnknownField = value
		End Set
	End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeVehicleRoadwayAlignmentAndGrade

	''' <summary>
	''' Alignment and grade are separate nillable enums, so a report can give one and leave the
	''' other nil.
	''' </summary>
	Private roadwayAlignmentField As System.Nullable(Of typeVehicleRoadwayAlignmentAndGradeRoadwayAlignment)

	Private roadwayGradeField As System.Nullable(Of typeVehicleRoadwayAlignmentAndGradeRoadwayGrade)

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property RoadwayAlignment() As System.Nullable(Of typeVehicleRoadwayAlignmentAndGradeRoadwayAlignment)
		Get
			Return Me.roadwayAlignmentField
		End Get
		Set
			Me.roadwayAlignmentField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property RoadwayGrade() As System.Nullable(Of typeVehicleRoadwayAlignmentAndGradeRoadwayGrade)
		Get
			Return Me.roadwayGradeField
		End Get
		Set
			Me.roadwayGradeField = value
		End Set
	End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeVehicleTrafficControlDevice

	''' <summary>
	''' Device type and device status are stored separately; the status is not tied to the type by
	''' anything in this class.
	''' </summary>
	Private deviceTypeField As System.Nullable(Of typeVehicleTrafficControlDeviceDeviceType)

	Private deviceStatusField As System.Nullable(Of typeVehicleTrafficControlDeviceDeviceStatus)

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property DeviceType() As System.Nullable(Of typeVehicleTrafficControlDeviceDeviceType)
		Get
			Return Me.deviceTypeField
		End Get
		Set
			Me.deviceTypeField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property DeviceStatus() As System.Nullable(Of typeVehicleTrafficControlDeviceDeviceStatus)
		Get
			Return Me.deviceStatusField
		End Get
		Set
			Me.deviceStatusField = value
		End Set
	End Property
End Class

''' <summary>
''' Vehicle damage: one nullable initial contact point, a repeating list of damaged areas, and one
''' nullable extent value.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeVehicleVehicleDamage

	Private initialContactPointField As System.Nullable(Of typeVehicleVehicleDamageInitialContactPoint)

	''' <summary>
	''' Array of nullable enums. Each entry becomes its own DamagedAreas element placed directly
	''' inside the parent, with no wrapping element. For example, an array of three entries with the
	''' middle one Nothing writes three DamagedAreas elements, the second marked nil.
	''' </summary>
	Private damagedAreasField() As System.Nullable(Of typeVehicleVehicleDamageDamagedAreas)

	Private extentOfVehicleDamageField As System.Nullable(Of typeVehicleVehicleDamageExtentOfVehicleDamage)

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property InitialContactPoint() As System.Nullable(Of typeVehicleVehicleDamageInitialContactPoint)
		Get
			Return Me.initialContactPointField
		End Get
		Set
			Me.initialContactPointField = value
		End Set
	End Property

	''' <summary>
	''' The name given here matches the property name; changing it changes the element name the
	''' serializer expects when reading.
	''' </summary>
	<System.Xml.Serialization.XmlElementAttribute("DamagedAreas", IsNullable:=true)>  _
	Public Property DamagedAreas() As System.Nullable(Of typeVehicleVehicleDamageDamagedAreas)()
		Get
			Return Me.damagedAreasField
		End Get
		Set
			Me.damagedAreasField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property ExtentOfVehicleDamage() As System.Nullable(Of typeVehicleVehicleDamageExtentOfVehicleDamage)
		Get
			Return Me.extentOfVehicleDamageField
		End Get
		Set
			Me.extentOfVehicleDamageField = value
		End Set
	End Property
End Class

''' <summary>
''' Wrapper holding a single event enum for the vehicle.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeVehicleMostHarmfulEventForThisVehicle

	Private eventField As System.Nullable(Of typeVehicleMostHarmfulEventForThisVehicleEvent)

	''' <summary>
	''' The square brackets escape the Visual Basic keyword Event so the property, and so the
	''' element, can carry that exact name.
	''' </summary>
	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property [Event]() As System.Nullable(Of typeVehicleMostHarmfulEventForThisVehicleEvent)
		Get
			Return Me.eventField
		End Get
		Set
			Me.eventField = value
		End Set
	End Property
End Class

''' <summary>
''' Owner details: three strings and a nested address object.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeVehicleVehicleOwnerInformation

	Private nameOfOwnerField As String

	''' <summary>
	''' Nested object serialized as a child element holding typePhysicalAddress's own children;
	''' Nothing writes a nil element in its place.
	''' </summary>
	Private physicalAddressOfOwnerField As typePhysicalAddress

	Private electronicMailAddressField As String

	Private telephoneField As String

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property NameOfOwner() As String
		Get
			Return Me.nameOfOwnerField
		End Get
		Set
			Me.nameOfOwnerField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property PhysicalAddressOfOwner() As typePhysicalAddress
		Get
			Return Me.physicalAddressOfOwnerField
		End Get
		Set
			Me.physicalAddressOfOwnerField = value
		End Set
	End Property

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
End Class

''' <summary>
''' The roadway name and the not-on-roadway flag are independent; both may be set together, and
''' neither is cleared when the other changes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeVehicleRoadwayOnWhichVehicleWasTraveling

	Private nameOfRoadwayOnWhichVehicleWasTravelingField As String

	Private vehicleWasNotOnRoadwayField As System.Nullable(Of Boolean)

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property NameOfRoadwayOnWhichVehicleWasTraveling() As String
		Get
			Return Me.nameOfRoadwayOnWhichVehicleWasTravelingField
		End Get
		Set
			Me.nameOfRoadwayOnWhichVehicleWasTravelingField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property VehicleWasNotOnRoadway() As System.Nullable(Of Boolean)
		Get
			Return Me.vehicleWasNotOnRoadwayField
		End Get
		Set
			Me.vehicleWasNotOnRoadwayField = value
		End Set
	End Property
End Class

''' <summary>
''' Two nillable strings describing damage to property other than the vehicle.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeVehiclePropertyDamage

	Private nameOfPropertyOwnerField As String

	Private descriptionOfDamageField As String

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property NameOfPropertyOwner() As String
		Get
			Return Me.nameOfPropertyOwnerField
		End Get
		Set
			Me.nameOfPropertyOwnerField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property DescriptionOfDamage() As String
		Get
			Return Me.descriptionOfDamageField
		End Get
		Set
			Me.descriptionOfDamageField = value
		End Set
	End Property
End Class

''' <summary>
''' Wrapper with a single nullable registration-state enum; Nothing writes a nil element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeMotorVehicleMotorVehicleRegistrationStateAndYear

	Private motorVehicleRegistrationStateField As System.Nullable(Of typeMotorVehicleMotorVehicleRegistrationStateAndYearMotorVehicleRegistrationState)

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property MotorVehicleRegistrationState() As System.Nullable(Of typeMotorVehicleMotorVehicleRegistrationStateAndYearMotorVehicleRegistrationState)
		Get
			Return Me.motorVehicleRegistrationStateField
		End Get
		Set
			Me.motorVehicleRegistrationStateField = value
		End Set
	End Property
End Class

''' <summary>
''' Insurance policy: two nillable strings and an optional expiration date controlled by a companion
''' Specified flag.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeMotorVehicleInsurancePolicy

	Private nameOfIssuingInsuranceCompanyField As String

	Private policyNumberField As String

	''' <summary>
	''' Kept with DataType "date", so only the calendar date is written; a value that carries a time
	''' of day loses that time on a round trip through the XML.
	''' </summary>
	Private expirationDateField As System.Nullable(Of Date)

	''' <summary>
	''' Backing flag for ExpirationDateSpecified; it starts False like any Boolean field.
	''' </summary>
	Private expirationDateFieldSpecified As Boolean

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property NameOfIssuingInsuranceCompany() As String
		Get
			Return Me.nameOfIssuingInsuranceCompanyField
		End Get
		Set
			Me.nameOfIssuingInsuranceCompanyField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property PolicyNumber() As String
		Get
			Return Me.policyNumberField
		End Get
		Set
			Me.policyNumberField = value
		End Set
	End Property

	''' <summary>
	''' Whether this element is written at all depends on ExpirationDateSpecified, not only on this
	''' value.
	''' </summary>
	<System.Xml.Serialization.XmlElementAttribute(DataType:="date", IsNullable:=true)>  _
	Public Property ExpirationDate() As System.Nullable(Of Date)
		Get
			Return Me.expirationDateField
		End Get
		Set
			Me.expirationDateField = value
		End Set
	End Property

	''' <summary>
	''' The serializer checks this flag before writing ExpirationDate: while it is False, its
	''' default, the element is left out even if a date is set, so callers must set it True to emit
	''' the date. When reading, the serializer sets it True if the element is present. XmlIgnore
	''' keeps the flag itself from appearing as an element.
	''' </summary>
	<System.Xml.Serialization.XmlIgnoreAttribute()>  _
	Public Property ExpirationDateSpecified() As Boolean
		Get
			Return Me.expirationDateFieldSpecified
		End Get
		Set
			Me.expirationDateFieldSpecified = value
		End Set
	End Property
End Class

''' <summary>
''' Motor carrier identity: three token strings, one state enum, one nested address and a commercial
''' or noncommercial enum.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeMotorVehicleMotorCarrierIdentification

	Private uSDOTNumberField As String

	Private stateIssuedIdentificationNumberField As String

	Private stateIssuingIdentificationNumberField As System.Nullable(Of typeMotorVehicleMotorCarrierIdentificationStateIssuingIdentificationNumber)

	Private carrierNameField As String

	''' <summary>
	''' Nested address object; Nothing writes a nil CarrierAddress element.
	''' </summary>
	Private carrierAddressField As typePhysicalAddress

	Private commercialOrNoncommercialField As System.Nullable(Of typeMotorVehicleMotorCarrierIdentificationCommercialOrNoncommercial)

	''' <summary>
	''' DataType "token" types the element as xs:token in the schema while the value stays a .NET
	''' String.
	''' </summary>
	<System.Xml.Serialization.XmlElementAttribute(DataType:="token", IsNullable:=true)>  _
	Public Property USDOTNumber() As String
		Get
			Return Me.uSDOTNumberField
		End Get
		Set
			Me.uSDOTNumberField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(DataType:="token", IsNullable:=true)>  _
	Public Property StateIssuedIdentificationNumber() As String
		Get
			Return Me.stateIssuedIdentificationNumberField
		End Get
		Set
			Me.stateIssuedIdentificationNumberField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property StateIssuingIdentificationNumber() As System.Nullable(Of typeMotorVehicleMotorCarrierIdentificationStateIssuingIdentificationNumber)
		Get
			Return Me.stateIssuingIdentificationNumberField
		End Get
		Set
			Me.stateIssuingIdentificationNumberField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(DataType:="token", IsNullable:=true)>  _
	Public Property CarrierName() As String
		Get
			Return Me.carrierNameField
		End Get
		Set
			Me.carrierNameField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property CarrierAddress() As typePhysicalAddress
		Get
			Return Me.carrierAddressField
		End Get
		Set
			Me.carrierAddressField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property CommercialOrNoncommercial() As System.Nullable(Of typeMotorVehicleMotorCarrierIdentificationCommercialOrNoncommercial)
		Get
			Return Me.commercialOrNoncommercialField
		End Get
		Set
			Me.commercialOrNoncommercialField = value
		End Set
	End Property
End Class

''' <summary>
''' Power-unit owner: a same-as-carrier flag next to an explicit owner name and address. Nothing in
''' this class copies carrier data into these fields when the flag is True, so both may hold values
''' at once.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeMotorVehiclePowerUnitInformation

	Private informationSameAsCarrierField As System.Nullable(Of Boolean)

	Private powerUnitOwnerNameField As String

	''' <summary>
	''' Nested address written as a child element, or as a nil element when Nothing.
	''' </summary>
	Private powerUnitOwnerAddressField As typePhysicalAddress

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property InformationSameAsCarrier() As System.Nullable(Of Boolean)
		Get
			Return Me.informationSameAsCarrierField
		End Get
		Set
			Me.informationSameAsCarrierField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property PowerUnitOwnerName() As String
		Get
			Return Me.powerUnitOwnerNameField
		End Get
		Set
			Me.powerUnitOwnerNameField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property PowerUnitOwnerAddress() As typePhysicalAddress
		Get
			Return Me.powerUnitOwnerAddressField
		End Get
		Set
			Me.powerUnitOwnerAddressField = value
		End Set
	End Property
End Class

''' <summary>
''' Trailer details: three "same as" flags, owner name and address, plate number, plate state, plate
''' condition flags and a vehicle identification number. All are stored independently; setting a
''' "same as" flag neither copies nor clears any other field.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeMotorVehicleTrailerInformation

	Private informationSameAsCarrierField As System.Nullable(Of Boolean)

	Private informationSameAsPowerUnitField As System.Nullable(Of Boolean)

	Private informationSameAsOtherTrailerField As System.Nullable(Of Boolean)

	Private trailerOwnerNameField As String

	Private trailerOwnerAddressField As typePhysicalAddress

	Private trailerLicensePlateNumberField As String

	''' <summary>
	''' Nullable enum for the plate's issuing state; Nothing writes a nil element.
	''' </summary>
	Private trailerLicensePlateIssuingStateCodeField As System.Nullable(Of typeMotorVehicleTrailerInformationTrailerLicensePlateIssuingStateCode)

	''' <summary>
	''' Expired and missing are separate tri-state flags; both can be True, and this class does not
	''' reconcile them.
	''' </summary>
	Private trailerLicensePlateWasExpiredField As System.Nullable(Of Boolean)

	Private trailerLicensePlateWasMissingField As System.Nullable(Of Boolean)

	''' <summary>
	''' Stored as plain text with no length or character checks.
	''' </summary>
	Private trailerVehicleIdentificationNumberField As String

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property InformationSameAsCarrier() As System.Nullable(Of Boolean)
		Get
			Return Me.informationSameAsCarrierField
		End Get
		Set
			Me.informationSameAsCarrierField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property InformationSameAsPowerUnit() As System.Nullable(Of Boolean)
		Get
			Return Me.informationSameAsPowerUnitField
		End Get
		Set
			Me.informationSameAsPowerUnitField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property InformationSameAsOtherTrailer() As System.Nullable(Of Boolean)
		Get
			Return Me.informationSameAsOtherTrailerField
		End Get
		Set
			Me.informationSameAsOtherTrailerField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property TrailerOwnerName() As String
		Get
			Return Me.trailerOwnerNameField
		End Get
		Set
			Me.trailerOwnerNameField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property TrailerOwnerAddress() As typePhysicalAddress
		Get
			Return Me.trailerOwnerAddressField
		End Get
		Set
			Me.trailerOwnerAddressField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property TrailerLicensePlateNumber() As String
		Get
			Return Me.trailerLicensePlateNumberField
		End Get
		Set
			Me.trailerLicensePlateNumberField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property TrailerLicensePlateIssuingStateCode() As System.Nullable(Of typeMotorVehicleTrailerInformationTrailerLicensePlateIssuingStateCode)
		Get
			Return Me.trailerLicensePlateIssuingStateCodeField
		End Get
		Set
			Me.trailerLicensePlateIssuingStateCodeField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property TrailerLicensePlateWasExpired() As System.Nullable(Of Boolean)
		Get
			Return Me.trailerLicensePlateWasExpiredField
		End Get
		Set
			Me.trailerLicensePlateWasExpiredField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property TrailerLicensePlateWasMissing() As System.Nullable(Of Boolean)
		Get
			Return Me.trailerLicensePlateWasMissingField
		End Get
		Set
			Me.trailerLicensePlateWasMissingField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property TrailerVehicleIdentificationNumber() As String
		Get
			Return Me.trailerVehicleIdentificationNumberField
		End Get
		Set
			Me.trailerVehicleIdentificationNumberField = value
		End Set
	End Property
End Class

''' <summary>
''' Hazardous materials: placard display enum, placard number and class as token strings, and a
''' release enum.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeMotorVehicleHazardousMaterials

	Private hazardousMaterialsPlacardDisplayField As System.Nullable(Of typeMotorVehicleHazardousMaterialsHazardousMaterialsPlacardDisplay)

	''' <summary>
	''' Token strings are typed as xs:token in the schema; the value itself is kept as given.
	''' </summary>
	Private hazardousMaterialsPlacardNumberField As String

	Private hazardousMaterialsPlacardClassNumberField As String

	''' <summary>
	''' Nullable enum; Nothing writes a nil element rather than a default answer.
	''' </summary>
	Private wereHazardousMaterialsReleasedField As System.Nullable(Of typeMotorVehicleHazardousMaterialsWereHazardousMaterialsReleased)

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property HazardousMaterialsPlacardDisplay() As System.Nullable(Of typeMotorVehicleHazardousMaterialsHazardousMaterialsPlacardDisplay)
		Get
			Return Me.hazardousMaterialsPlacardDisplayField
		End Get
		Set
			Me.hazardousMaterialsPlacardDisplayField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(DataType:="token", IsNullable:=true)>  _
	Public Property HazardousMaterialsPlacardNumber() As String
		Get
			Return Me.hazardousMaterialsPlacardNumberField
		End Get
		Set
			Me.hazardousMaterialsPlacardNumberField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(DataType:="token", IsNullable:=true)>  _
	Public Property HazardousMaterialsPlacardClassNumber() As String
		Get
			Return Me.hazardousMaterialsPlacardClassNumberField
		End Get
		Set
			Me.hazardousMaterialsPlacardClassNumberField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property WereHazardousMaterialsReleased() As System.Nullable(Of typeMotorVehicleHazardousMaterialsWereHazardousMaterialsReleased)
		Get
			Return Me.wereHazardousMaterialsReleasedField
		End Get
		Set
			Me.wereHazardousMaterialsReleasedField = value
		End Set
	End Property
End Class

''' <summary>
''' Unlike the classes above, this is a named schema type, not an anonymous one. Its
''' personal-information property has no XmlElement attribute, so IsNullable defaults to false and a
''' Nothing value leaves the element out instead of writing it as nil.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeWitness

	''' <summary>
	''' Nested typePerson; omitted from the output when Nothing.
	''' </summary>
	Private witnessPersonalInformationField As typePerson

	''' <summary>
	''' Flat repeating list: each entry becomes one WitnessStatementSource element inside the
	''' witness element, and a Nothing entry becomes a nil element.
	''' </summary>
	Private witnessStatementSourceField() As System.Nullable(Of typeWitnessWitnessStatementSource)

	''' <summary>
	''' Independent of the other two arrays; the three lengths need not match, and entries are not
	''' paired by index.
	''' </summary>
	Private witnessObservationVerificationField() As System.Nullable(Of typeWitnessWitnessObservationVerification)

	''' <summary>
	''' The serializer writes all elements of one array before moving to the next, following the
	''' order of the properties in the class.
	''' </summary>
	Private witnessStatementTypeField() As System.Nullable(Of typeWitnessWitnessStatementType)

	Public Property WitnessPersonalInformation() As typePerson
		Get
			Return Me.witnessPersonalInformationField
		End Get
		Set
			Me.witnessPersonalInformationField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute("WitnessStatementSource", IsNullable:=true)>  _
	Public Property WitnessStatementSource() As System.Nullable(Of typeWitnessWitnessStatementSource)()
		Get
			Return Me.witnessStatementSourceField
		End Get
		Set
			Me.witnessStatementSourceField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute("WitnessObservationVerification", IsNullable:=true)>  _
	Public Property WitnessObservationVerification() As System.Nullable(Of typeWitnessWitnessObservationVerification)()
		Get
			Return Me.witnessObservationVerificationField
		End Get
		Set
			Me.witnessObservationVerificationField = value
		End Set
	End Property

	<System.Xml.Serialization.XmlElementAttribute("WitnessStatementType", IsNullable:=true)>  _
	Public Property WitnessStatementType() As System.Nullable(Of typeWitnessWitnessStatementType)()
		Get
			Return Me.witnessStatementTypeField
		End Get
		Set
			Me.witnessStatementTypeField = value
		End Set
	End Property
End Class

''' <summary>
''' Also a named schema type. Several object-valued properties have no attributes, so they are left
''' out when Nothing. Two arrays are wrapped lists, and two identifiers are kept as strings.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeNonmotorist

	Private nonmotoristPersonalInformationField As typePerson

	''' <summary>
	''' Nested object; with no attribute on its property, Nothing omits the element.
	''' </summary>
	Private locationOfNonmotoristField As typeNonmotoristLocationOfNonmotorist

	''' <summary>
	''' Backs the only object-valued property in this class marked IsNullable, so unlike its
	''' neighbours a Nothing value is written as a nil element.
	''' </summary>
	Private directionWhichNonmotoristWasTravelingField As typeNonmotoristDirectionWhichNonmotoristWasTraveling

	Private nonMotoristActionOrCircumstancePriorToCrashField As typeNonmotoristNonMotoristActionOrCircumstancePriorToCrash

	''' <summary>
	''' Wrapped list: the serializer writes one container element named after the property, with one
	''' ActionOrCircumstance child per entry.
	''' </summary>
	Private nonMotoristActionsOrCircumstancesAtTimeofCrashField() As System.Nullable(Of typeNonmotoristActionOrCircumstance)

	Private nonMotoristLocationAtTimeOfCrashField As typeNonmotoristNonMotoristLocationAtTimeOfCrash

	Private nonMotoristSafetyEquipmentField() As System.Nullable(Of typeNonmotoristSafetyEquipment)

	Private nonmotoristDistractedByField As typeNonmotoristNonmotoristDistractedBy

	Private strikingMotorVehicleIDField As String

	Private bicycleIDField As String

	Public Property NonmotoristPersonalInformation() As typePerson
		Get
			Return Me.nonmotoristPersonalInformationField
		End Get
		Set
			Me.nonmotoristPersonalInformationField = value
		End Set
	End Property

	Public Property LocationOfNonmotorist() As typeNonmotoristLocationOfNonmotorist
		Get
			Return Me.locationOfNonmotoristField
		End Get
		Set
			Me.locationOfNonmotoristField = value
		End Set
	End Property

	''' <summary>
	''' IsNullable here makes Nothing appear as an explicit nil element, while LocationOfNonmotorist
	''' and the others simply disappear.
	''' </summary>
	<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
	Public Property DirectionWhichNonmotoristWasTraveling() As typeNonmotoristDirectionWhichNonmotoristWasTraveling
		Get
			Return Me.directionWhichNonmotoristWasTravelingField
		End Get
		Set
			Me.directionWhichNonmotoristWasTravelingField = value
		End Set
	End Property

	Public Property NonMotoristActionOrCircumstancePriorToCrash() As typeNonmotoristNonMotoristActionOrCircumstancePriorToCrash
		Get
			Return Me.nonMotoristActionOrCircumstancePriorToCrashField
		End Get
		Set
			Me.nonMotoristActionOrCircumstancePriorToCrashField = value
		End Set
	End Property

	''' <summary>
	''' With XmlArrayItem, two entries produce a single
	''' NonMotoristActionsOrCircumstancesAtTimeofCrash container holding two ActionOrCircumstance
	''' elements. A Nothing array omits the container, while an empty array writes an empty
	''' container. The property name, including its lowercase "of", is the container's element name,
	''' so renaming the property changes the XML it reads and writes.
	''' </summary>
	<System.Xml.Serialization.XmlArrayItemAttribute("ActionOrCircumstance")>  _
	Public Property NonMotoristActionsOrCircumstancesAtTimeofCrash() As System.Nullable(Of typeNonmotoristActionOrCircumstance)()
		Get
			Return Me.nonMotoristActionsOrCircumstancesAtTimeofCrashField
		End Get
		Set
			Me.nonMotoristActionsOrCircumstancesAtTimeofCrashField = value
		End Set
	End Property

	Public Property NonMotoristLocationAtTimeOfCrash() As typeNonmotoristNonMotoristLocationAtTimeOfCrash
		Get
			Return Me.nonMotoristLocationAtTimeOfCrashField
		End Get
		Set
			Me.nonMotoristLocationAtTimeOfCrashField = value
		End Set
	End Property

	''' <summary>
	''' Same wrapped-list rules as the actions list: the container is named
	''' NonMotoristSafetyEquipment and holds one SafetyEquipment element per entry.
	''' </summary>
	<System.Xml.Serialization.XmlArrayItemAttribute("SafetyEquipment")>  _
	Public Property NonMotoristSafetyEquipment() As System.Nullable(Of typeNonmotoristSafetyEquipment)()
		Get
			Return Me.nonMotoristSafetyEquipmentField
		End Get
		Set
			Me.nonMotoristSafetyEquipmentField = value
		End Set
	End Property

	''' <summary>
	''' Nested object; omitted when Nothing because no attribute sets IsNullable.
	''' </summary>
	Public Property NonmotoristDistractedBy() As typeNonmotoristNonmotoristDistractedBy
		Get
			Return Me.nonmotoristDistractedByField
		End Get
		Set
			Me.nonmotoristDistractedByField = value
		End Set
	End Property

	''' <summary>
	''' Declared as String with the XML type positiveInteger, so the identifier is carried as text
	''' rather than as a .NET number. No lookup is made here to tie it to any vehicle object.
	''' </summary>
	<System.Xml.Serialization.XmlElementAttribute(DataType:="positiveInteger")>  _
	Public Property StrikingMotorVehicleID() As String
		Get
			Return Me.strikingMotorVehicleIDField
		End Get
		Set
			Me.strikingMotorVehicleIDField = value
		End Set
	End Property

	''' <summary>
	''' Same handling as StrikingMotorVehicleID: positiveInteger in the XML, a String in code, and
	''' no attribute setting IsNullable, so Nothing leaves the element out.
	''' </summary>
	<System.Xml.Serialization.XmlElementAttribute(DataType:="positiveInteger")>  _
	Public Property BicycleID() As String
		Get
			Return Me.bicycleIDField
		End Get
		Set
			Me.bicycleIDField = value
		End Set
	End Property
End Class
