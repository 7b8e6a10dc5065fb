' Holds crash-case data as plain classes that System.Xml.Serialization.XmlSerializer reads from
' and writes to XML in one crash-report schema namespace, each class standing for the content of
' one element. Properties nest the way the document does: a case summary holds a crash summary,
' which holds counts, classification, date and time, location and junction details, while the
' motorist and nonmotorist classes describe the people involved. Every property only stores and
' returns its backing field, so no member here validates, computes or links values. Allowed values
' and required pairings are left to the schema and to calling code. Option Strict Off lets this
' file use late binding and implicit narrowing conversions.
Option Strict Off
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Xml.Serialization


''' <summary>
''' The attribute block marks the class as an anonymous schema type, so it has no type name of its
''' own in the XML and is read only as the content of the element that contains it. The namespace
''' argument puts its child elements in the crash-report namespace. DebuggerStepThrough makes the
''' debugger step over these accessors, and DesignerCategory("code") makes the IDE open the file in
''' code view instead of a designer.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeNonmotoristLocationOfNonmotorist
    
    ''' <summary>
    ''' Free text. Because the property is marked IsNullable, a Nothing value is written as an empty
    ''' element with xsi:nil="true" instead of being left out, and such a nil element reads back as
    ''' Nothing.
    ''' </summary>
    Private descriptionOfLocationField As String
    
    ''' <summary>
    ''' Can hold True, False or no value. Nothing in the class ties this flag to the description
    ''' text, so both can be filled in or both left empty.
    ''' </summary>
    Private nonmotoristWasNotInRoadwayField As System.Nullable(Of Boolean)
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property DescriptionOfLocation() As String
        Get
            Return Me.descriptionOfLocationField
        End Get
        Set
            Me.descriptionOfLocationField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property NonmotoristWasNotInRoadway() As System.Nullable(Of Boolean)
        Get
            Return Me.nonmotoristWasNotInRoadwayField
        End Get
        Set
            Me.nonmotoristWasNotInRoadwayField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeNonmotoristDirectionWhichNonmotoristWasTraveling
    
    ''' <summary>
    ''' This class adds no check that LogDirection and DirectionIsUnknown agree. A caller can store
    ''' a direction and also flag it as unknown, and both are written as stored.
    ''' </summary>
    Private logDirectionField As System.Nullable(Of typeNonmotoristDirectionWhichNonmotoristWasTravelingLogDirection)
    
    ''' <summary>
    ''' Nullable Boolean marked IsNullable, so an unset value still appears in the XML as a nil
    ''' DirectionIsUnknown element.
    ''' </summary>
    Private directionIsUnknownField As System.Nullable(Of Boolean)
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property LogDirection() As System.Nullable(Of typeNonmotoristDirectionWhichNonmotoristWasTravelingLogDirection)
        Get
            Return Me.logDirectionField
        End Get
        Set
            Me.logDirectionField = value
        End Set
    End Property
    
    '''<remarks/>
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

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeNonmotoristNonMotoristActionOrCircumstancePriorToCrash
    
    ''' <summary>
    ''' Both fields are optional enum values marked IsNullable. Each one that is unset still
    ''' produces its element in the output, marked nil.
    ''' </summary>
    Private actionOrCircumstanceField As System.Nullable(Of typeNonmotoristNonMotoristActionOrCircumstancePriorToCrashActionOrCircumstance)
    
    ''' <summary>
    ''' Kept independent of ActionOrCircumstance; neither value depends on the other in this class.
    ''' </summary>
    Private toOrFromSchoolField As System.Nullable(Of typeNonmotoristNonMotoristActionOrCircumstancePriorToCrashToOrFromSchool)
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property ActionOrCircumstance() As System.Nullable(Of typeNonmotoristNonMotoristActionOrCircumstancePriorToCrashActionOrCircumstance)
        Get
            Return Me.actionOrCircumstanceField
        End Get
        Set
            Me.actionOrCircumstanceField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property ToOrFromSchool() As System.Nullable(Of typeNonmotoristNonMotoristActionOrCircumstancePriorToCrashToOrFromSchool)
        Get
            Return Me.toOrFromSchoolField
        End Get
        Set
            Me.toOrFromSchoolField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeMotorist
    
    ''' <summary>
    ''' Unlike the anonymous nested classes, this class has a named schema type (no AnonymousType
    ''' flag), so its content can be used wherever the schema refers to that type. This
    ''' reference-typed member has no IsNullable, so a Nothing value makes the serializer leave its
    ''' element out entirely.
    ''' </summary>
    Private motoristPersonalInformationField As typePerson
    
    ''' <summary>
    ''' The unit number is kept as text with the positiveInteger data type, so the digits pass
    ''' through as a string and are never parsed here. Code that matches a person to a vehicle unit
    ''' must compare or parse these strings: "01" and "1" are different strings but the same
    ''' integer.
    ''' </summary>
    Private motorVehicleUnitNumberOfPersonField As String
    
    ''' <summary>
    ''' Wrapper whose Item decides which of two seating elements is written. A Nothing here omits
    ''' the SeatingPosition element.
    ''' </summary>
    Private seatingPositionField As typeMotoristSeatingPosition
    
    ''' <summary>
    ''' When this wrapper is Nothing, the whole RestraintSystems element is omitted and its
    ''' Specified flags are never consulted. When it is present, each inner value is written only if
    ''' its matching Specified flag is True.
    ''' </summary>
    Private restraintSystemsField As typeMotoristRestraintSystems
    
    ''' <summary>
    ''' Like the other class-typed members without IsNullable, a Nothing value leaves the
    ''' AirBagDeployment element out of the output.
    ''' </summary>
    Private airBagDeploymentField As typeMotoristAirBagDeployment
    
    Private ejectionStatusField As typeMotoristEjectionStatus
    
    ''' <summary>
    ''' Optional enum value; Nothing means no value has been stored for this motorist.
    ''' </summary>
    Private speedingRelatedField As System.Nullable(Of typeMotoristSpeedingRelated)
    
    ''' <summary>
    ''' Because the XmlElement attribute names the item element, this array of optional enum values
    ''' is written as repeated DriverActions elements directly under the motorist, with no wrapping
    ''' list element. IsNullable applies to the items: an array of {value, Nothing} yields two
    ''' DriverActions elements, the second marked nil. A Nothing array writes no DriverActions
    ''' elements at all.
    ''' </summary>
    Private driverActionsField() As System.Nullable(Of typeMotoristDriverActions)
    
    Private driverDistractedByField As System.Nullable(Of typeMotoristDriverDistractedBy)
    
    '''<remarks/>
    Public Property MotoristPersonalInformation() As typePerson
        Get
            ' Returns the stored reference without creating anything on demand, so a new motorist
            ' gives Nothing here until a value is set. Callers must check for Nothing before
            ' reading nested fields.
            Return Me.motoristPersonalInformationField
        End Get
        Set
            Me.motoristPersonalInformationField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="positiveInteger")>  _
    Public Property MotorVehicleUnitNumberOfPerson() As String
        Get
            Return Me.motorVehicleUnitNumberOfPersonField
        End Get
        Set
            Me.motorVehicleUnitNumberOfPersonField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property SeatingPosition() As typeMotoristSeatingPosition
        Get
            Return Me.seatingPositionField
        End Get
        Set
            Me.seatingPositionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property RestraintSystems() As typeMotoristRestraintSystems
        Get
            Return Me.restraintSystemsField
        End Get
        Set
            Me.restraintSystemsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property AirBagDeployment() As typeMotoristAirBagDeployment
        Get
            Return Me.airBagDeploymentField
        End Get
        Set
            Me.airBagDeploymentField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property EjectionStatus() As typeMotoristEjectionStatus
        Get
            Return Me.ejectionStatusField
        End Get
        Set
            Me.ejectionStatusField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property SpeedingRelated() As System.Nullable(Of typeMotoristSpeedingRelated)
        Get
            Return Me.speedingRelatedField
        End Get
        Set
            Me.speedingRelatedField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("DriverActions", IsNullable:=true)>  _
    Public Property DriverActions() As System.Nullable(Of typeMotoristDriverActions)()
        Get
            ' Returns the stored array itself, so changes a caller makes to its elements show up
            ' in this object and in later output.
            Return Me.driverActionsField
        End Get
        Set
            ' Keeps the caller's array reference as given, with no copy, so caller and object
            ' share the same array.
            Me.driverActionsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DriverDistractedBy() As System.Nullable(Of typeMotoristDriverDistractedBy)
        Get
            Return Me.driverDistractedByField
        End Get
        Set
            Me.driverDistractedByField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeMotoristSeatingPosition
    
    ''' <summary>
    ''' Holds one of two mutually exclusive choices. The serializer picks the element name from the
    ''' runtime type of the stored object: a String becomes BusSeatingPosition, and a value of the
    ''' seating-position enum becomes NonBusSeatingPosition. On reading, whichever of the two
    ''' elements is present decides which type is stored here.
    ''' </summary>
    Private itemField As Object
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("BusSeatingPosition", GetType(String), IsNullable:=true),  _
     System.Xml.Serialization.XmlElementAttribute("NonBusSeatingPosition", GetType(System.Nullable(Of typeMotoristSeatingPositionNonBusSeatingPosition)))>  _
    Public Property Item() As Object
        Get
            ' Callers must test the runtime type, for example with TypeOf ... Is String, to learn
            ' which element was read before converting the value.
            Return Me.itemField
        End Get
        Set
            ' Accepts any object because the property type is Object. The serializer only has
            ' elements mapped for a String or the seating-position enum, so no other type can be
            ' serialized from here.
            Me.itemField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeMotoristRestraintSystems
    
    ''' <summary>
    ''' RestraintSystem and HelmetUse each follow the Specified pattern. The serializer writes the
    ''' element only when the paired Boolean is True, and sets that Boolean to True when it reads
    ''' the element.
    ''' </summary>
    Private restraintSystemField As System.Nullable(Of typeMotoristRestraintSystemsRestraintSystem)
    
    ''' <summary>
    ''' Backing flag for RestraintSystemSpecified. It starts as False, so a new object writes no
    ''' RestraintSystem element until the flag is set.
    ''' </summary>
    Private restraintSystemFieldSpecified As Boolean
    
    Private helmetUseField As System.Nullable(Of typeMotoristRestraintSystemsHelmetUse)
    
    ''' <summary>
    ''' Presence flag for HelmetUse; it also starts as False and works the same way as
    ''' restraintSystemFieldSpecified.
    ''' </summary>
    Private helmetUseFieldSpecified As Boolean
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property RestraintSystem() As System.Nullable(Of typeMotoristRestraintSystemsRestraintSystem)
        Get
            Return Me.restraintSystemField
        End Get
        Set
            ' Assigning a value here does not change RestraintSystemSpecified, so a caller that
            ' sets RestraintSystem but not the flag gets no element in the output. Setting the
            ' flag to True while the value is Nothing writes a nil element instead, because the
            ' property is marked IsNullable.
            Me.restraintSystemField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property RestraintSystemSpecified() As Boolean
        Get
            ' XmlIgnore keeps this Boolean from being written as an element of its own. The
            ' serializer still finds it by name and uses it as the presence flag for
            ' RestraintSystem.
            Return Me.restraintSystemFieldSpecified
        End Get
        Set
            Me.restraintSystemFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HelmetUse() As System.Nullable(Of typeMotoristRestraintSystemsHelmetUse)
        Get
            Return Me.helmetUseField
        End Get
        Set
            ' As with RestraintSystem, setting HelmetUse alone leaves HelmetUseSpecified
            ' unchanged. Both must be set for the element to be written.
            Me.helmetUseField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property HelmetUseSpecified() As Boolean
        Get
            Return Me.helmetUseFieldSpecified
        End Get
        Set
            Me.helmetUseFieldSpecified = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummary
    
    ''' <summary>
    ''' Named schema type that joins the crash summary and the law enforcement summary. Neither
    ''' property is marked IsNullable, so either one is left out of the XML when it is Nothing.
    ''' </summary>
    Private crashSummaryField As typeCaseSummaryCrashSummary
    
    Private lawEnforcementSummaryField As typeCaseSummaryLawEnforcementSummary
    
    '''<remarks/>
    Public Property CrashSummary() As typeCaseSummaryCrashSummary
        Get
            ' Returns Nothing until a crash summary is assigned; nothing here creates one.
            Return Me.crashSummaryField
        End Get
        Set
            Me.crashSummaryField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property LawEnforcementSummary() As typeCaseSummaryLawEnforcementSummary
        Get
            Return Me.lawEnforcementSummaryField
        End Get
        Set
            Me.lawEnforcementSummaryField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummaryCrashSummary
    
    ''' <summary>
    ''' Case identifier text, stored and written with no format check. A Nothing value omits the
    ''' CaseIdentifier element.
    ''' </summary>
    Private caseIdentifierField As String
    
    ''' <summary>
    ''' The counts live in their own class and are stored as strings; see that class for how they
    ''' must be compared.
    ''' </summary>
    Private entityCountsField As typeCaseSummaryCrashSummaryEntityCounts
    
    Private crashClassificationField As typeCaseSummaryCrashSummaryCrashClassification
    
    ''' <summary>
    ''' Date and time are held as two separate nullable values inside this wrapper and are written
    ''' as separate elements.
    ''' </summary>
    Private dateAndTimeOfCrashField As typeCaseSummaryCrashSummaryDateAndTimeOfCrash
    
    ''' <summary>
    ''' Severity, town name, town ID and location are class-typed without IsNullable, so each one is
    ''' omitted from the output when Nothing.
    ''' </summary>
    Private crashSeverityField As typeCaseSummaryCrashSummaryCrashSeverity
    
    Private crashTownNameField As typeCaseSummaryCrashSummaryCrashTownName
    
    Private crashTownIDField As typeCaseSummaryCrashSummaryCrashTownID
    
    Private crashLocationField As typeCaseSummaryCrashSummaryCrashLocation
    
    ''' <summary>
    ''' The optional enum members from here on are marked IsNullable, so an unset one is written as
    ''' a nil element instead of being dropped.
    ''' </summary>
    Private firstHarmfulEventField As System.Nullable(Of typeCaseSummaryCrashSummaryFirstHarmfulEvent)
    
    Private locationOfFirstHarmfulEventRelativeToTheTrafficwayField As System.Nullable(Of typeCaseSummaryCrashSummaryLocationOfFirstHarmfulEventRelativeToTheTrafficway)
    
    Private mannerOfCrashCollisionImpactField As System.Nullable(Of typeCaseSummaryCrashSummaryMannerOfCrashCollisionImpact)
    
    ''' <summary>
    ''' The weather, environment-circumstance and road-circumstance arrays are each written as
    ''' repeated sibling elements with no wrapper. A Nothing entry becomes a nil element, and a
    ''' Nothing array writes none.
    ''' </summary>
    Private weatherConditionField() As System.Nullable(Of typeCaseSummaryCrashSummaryWeatherCondition)
    
    Private lightConditionField As System.Nullable(Of typeCaseSummaryCrashSummaryLightCondition)
    
    Private trafficSurfaceConditionField As System.Nullable(Of typeCaseSummaryCrashSummaryTrafficSurfaceCondition)
    
    Private contributingCircumstancesEnvironmentField() As System.Nullable(Of typeCaseSummaryCrashSummaryContributingCircumstancesEnvironment)
    
    Private contributingCircumstancesRoadField() As System.Nullable(Of typeCaseSummaryCrashSummaryContributingCircumstancesRoad)
    
    ''' <summary>
    ''' Class-typed but marked IsNullable. Unlike CrashLocation or WorkZoneRelated, a Nothing value
    ''' here is still written, as a nil RelationToJunction element.
    ''' </summary>
    Private relationToJunctionField As typeCaseSummaryCrashSummaryRelationToJunction
    
    Private typeOfIntersectionField As System.Nullable(Of typeCaseSummaryCrashSummaryTypeOfIntersection)
    
    Private schoolBusRelatedField As System.Nullable(Of typeCaseSummaryCrashSummarySchoolBusRelated)
    
    ''' <summary>
    ''' No IsNullable, so a Nothing value leaves the WorkZoneRelated element out.
    ''' </summary>
    Private workZoneRelatedField As typeCaseSummaryCrashSummaryWorkZoneRelated
    
    ''' <summary>
    ''' Plain string with no declared data type; whatever text the caller stores is written as the
    ''' element's content unchanged.
    ''' </summary>
    Private diagramField As String
    
    ''' <summary>
    ''' Holds True, False or unset, and unset is written as a nil element because of IsNullable.
    ''' </summary>
    Private wereVehiclesMovedPriorToPoliceArrivalField As System.Nullable(Of Boolean)
    
    ''' <summary>
    ''' Narrative is kept as a string array. Each entry becomes its own Narrative element in array
    ''' order, so joining them back into one text is left to the caller.
    ''' </summary>
    Private narrativeField() As String
    
    '''<remarks/>
    Public Property CaseIdentifier() As String
        Get
            Return Me.caseIdentifierField
        End Get
        Set
            Me.caseIdentifierField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property EntityCounts() As typeCaseSummaryCrashSummaryEntityCounts
        Get
            ' Returns the stored counts object, or Nothing if none was assigned or read.
            Return Me.entityCountsField
        End Get
        Set
            Me.entityCountsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CrashClassification() As typeCaseSummaryCrashSummaryCrashClassification
        Get
            Return Me.crashClassificationField
        End Get
        Set
            Me.crashClassificationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DateAndTimeOfCrash() As typeCaseSummaryCrashSummaryDateAndTimeOfCrash
        Get
            Return Me.dateAndTimeOfCrashField
        End Get
        Set
            Me.dateAndTimeOfCrashField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CrashSeverity() As typeCaseSummaryCrashSummaryCrashSeverity
        Get
            Return Me.crashSeverityField
        End Get
        Set
            Me.crashSeverityField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CrashTownName() As typeCaseSummaryCrashSummaryCrashTownName
        Get
            Return Me.crashTownNameField
        End Get
        Set
            Me.crashTownNameField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CrashTownID() As typeCaseSummaryCrashSummaryCrashTownID
        Get
            Return Me.crashTownIDField
        End Get
        Set
            Me.crashTownIDField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CrashLocation() As typeCaseSummaryCrashSummaryCrashLocation
        Get
            Return Me.crashLocationField
        End Get
        Set
            Me.crashLocationField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property FirstHarmfulEvent() As System.Nullable(Of typeCaseSummaryCrashSummaryFirstHarmfulEvent)
        Get
            Return Me.firstHarmfulEventField
        End Get
        Set
            Me.firstHarmfulEventField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property LocationOfFirstHarmfulEventRelativeToTheTrafficway() As System.Nullable(Of typeCaseSummaryCrashSummaryLocationOfFirstHarmfulEventRelativeToTheTrafficway)
        Get
            Return Me.locationOfFirstHarmfulEventRelativeToTheTrafficwayField
        End Get
        Set
            Me.locationOfFirstHarmfulEventRelativeToTheTrafficwayField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property MannerOfCrashCollisionImpact() As System.Nullable(Of typeCaseSummaryCrashSummaryMannerOfCrashCollisionImpact)
        Get
            Return Me.mannerOfCrashCollisionImpactField
        End Get
        Set
            Me.mannerOfCrashCollisionImpactField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("WeatherCondition", IsNullable:=true)>  _
    Public Property WeatherCondition() As System.Nullable(Of typeCaseSummaryCrashSummaryWeatherCondition)()
        Get
            Return Me.weatherConditionField
        End Get
        Set
            Me.weatherConditionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property LightCondition() As System.Nullable(Of typeCaseSummaryCrashSummaryLightCondition)
        Get
            Return Me.lightConditionField
        End Get
        Set
            Me.lightConditionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property TrafficSurfaceCondition() As System.Nullable(Of typeCaseSummaryCrashSummaryTrafficSurfaceCondition)
        Get
            Return Me.trafficSurfaceConditionField
        End Get
        Set
            Me.trafficSurfaceConditionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("ContributingCircumstancesEnvironment", IsNullable:=true)>  _
    Public Property ContributingCircumstancesEnvironment() As System.Nullable(Of typeCaseSummaryCrashSummaryContributingCircumstancesEnvironment)()
        Get
            Return Me.contributingCircumstancesEnvironmentField
        End Get
        Set
            Me.contributingCircumstancesEnvironmentField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("ContributingCircumstancesRoad", IsNullable:=true)>  _
    Public Property ContributingCircumstancesRoad() As System.Nullable(Of typeCaseSummaryCrashSummaryContributingCircumstancesRoad)()
        Get
            Return Me.contributingCircumstancesRoadField
        End Get
        Set
            Me.contributingCircumstancesRoadField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property RelationToJunction() As typeCaseSummaryCrashSummaryRelationToJunction
        Get
            Return Me.relationToJunctionField
        End Get
        Set
            Me.relationToJunctionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property TypeOfIntersection() As System.Nullable(Of typeCaseSummaryCrashSummaryTypeOfIntersection)
        Get
            Return Me.typeOfIntersectionField
        End Get
        Set
            Me.typeOfIntersectionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property SchoolBusRelated() As System.Nullable(Of typeCaseSummaryCrashSummarySchoolBusRelated)
        Get
            Return Me.schoolBusRelatedField
        End Get
        Set
            Me.schoolBusRelatedField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property WorkZoneRelated() As typeCaseSummaryCrashSummaryWorkZoneRelated
        Get
            Return Me.workZoneRelatedField
        End Get
        Set
            Me.workZoneRelatedField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Diagram() As String
        Get
            Return Me.diagramField
        End Get
        Set
            Me.diagramField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property WereVehiclesMovedPriorToPoliceArrival() As System.Nullable(Of Boolean)
        Get
            Return Me.wereVehiclesMovedPriorToPoliceArrivalField
        End Get
        Set
            Me.wereVehiclesMovedPriorToPoliceArrivalField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Narrative")>  _
    Public Property Narrative() As String()
        Get
            ' Returns the shared array; editing an entry changes this object's narrative directly.
            Return Me.narrativeField
        End Get
        Set
            Me.narrativeField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummaryCrashSummaryEntityCounts
    
    ''' <summary>
    ''' All three counts are strings typed as nonNegativeInteger, so they are written exactly as
    ''' stored and never parsed into numbers here. Comparing them as text gives wrong answers: "10"
    ''' sorts before "9". A check against the number of vehicle records must parse first, for
    ''' example Integer.Parse("10") gives 10.
    ''' </summary>
    Private countOfMotorVehiclesField As String
    
    Private countOfNonmotoristsField As String
    
    ''' <summary>
    ''' The attribute gives no element name, so the property name CountOfWitnessess is used as the
    ''' XML element name. Renaming the property changes which element is read and written.
    ''' </summary>
    Private countOfWitnessessField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property CountOfMotorVehicles() As String
        Get
            Return Me.countOfMotorVehiclesField
        End Get
        Set
            Me.countOfMotorVehiclesField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property CountOfNonmotorists() As String
        Get
            Return Me.countOfNonmotoristsField
        End Get
        Set
            Me.countOfNonmotoristsField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property CountOfWitnessess() As String
        Get
            Return Me.countOfWitnessessField
        End Get
        Set
            Me.countOfWitnessessField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummaryCrashSummaryCrashClassification
    
    ''' <summary>
    ''' Both classification enums are optional and written as nil when unset; nothing links one to
    ''' the other.
    ''' </summary>
    Private trafficwayClassTypeField As System.Nullable(Of typeCaseSummaryCrashSummaryCrashClassificationTrafficwayClassType)
    
    Private trafficwayOwnershipTypeField As System.Nullable(Of typeCaseSummaryCrashSummaryCrashClassificationTrafficwayOwnershipType)
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property TrafficwayClassType() As System.Nullable(Of typeCaseSummaryCrashSummaryCrashClassificationTrafficwayClassType)
        Get
            Return Me.trafficwayClassTypeField
        End Get
        Set
            Me.trafficwayClassTypeField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property TrafficwayOwnershipType() As System.Nullable(Of typeCaseSummaryCrashSummaryCrashClassificationTrafficwayOwnershipType)
        Get
            Return Me.trafficwayOwnershipTypeField
        End Get
        Set
            Me.trafficwayOwnershipTypeField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummaryCrashSummaryDateAndTimeOfCrash
    
    ''' <summary>
    ''' The date data type makes the serializer write only the calendar-date part of the stored
    ''' Date. Any time of day in the value is dropped on output.
    ''' </summary>
    Private crashDateField As System.Nullable(Of Date)
    
    ''' <summary>
    ''' The time data type writes only the time-of-day part: a value holding 14:30 is written as a
    ''' time with no date. To get the moment of the crash, combine CrashDate's date with CrashTime's
    ''' TimeOfDay.
    ''' </summary>
    Private crashTimeField As System.Nullable(Of Date)
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property CrashDate() As System.Nullable(Of Date)
        Get
            Return Me.crashDateField
        End Get
        Set
            Me.crashDateField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="time")>  _
    Public Property CrashTime() As System.Nullable(Of Date)
        Get
            Return Me.crashTimeField
        End Get
        Set
            Me.crashTimeField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummaryCrashSummaryCrashLocation
    
    ''' <summary>
    ''' Marked IsNullable, so a Nothing value gives a nil GeospacialReferencingSystem element.
    ''' LinearReferencingSystem below has no such flag and is omitted when Nothing.
    ''' </summary>
    Private geospacialReferencingSystemField As typeCaseSummaryCrashSummaryCrashLocationGeospacialReferencingSystem
    
    Private linearReferencingSystemField As typeCaseSummaryCrashSummaryCrashLocationLinearReferencingSystem
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property GeospacialReferencingSystem() As typeCaseSummaryCrashSummaryCrashLocationGeospacialReferencingSystem
        Get
            Return Me.geospacialReferencingSystemField
        End Get
        Set
            Me.geospacialReferencingSystemField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property LinearReferencingSystem() As typeCaseSummaryCrashSummaryCrashLocationLinearReferencingSystem
        Get
            Return Me.linearReferencingSystemField
        End Get
        Set
            Me.linearReferencingSystemField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummaryCrashSummaryCrashLocationGeospacialReferencingSystem
    
    ''' <summary>
    ''' Latitude and longitude are nullable Doubles with no range check here, so values beyond ±90
    ''' or ±180 are stored and written unchanged. An unset coordinate is written as nil.
    ''' </summary>
    Private latitudeField As System.Nullable(Of Double)
    
    Private longitudeField As System.Nullable(Of Double)
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property Latitude() As System.Nullable(Of Double)
        Get
            Return Me.latitudeField
        End Get
        Set
            Me.latitudeField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property Longitude() As System.Nullable(Of Double)
        Get
            Return Me.longitudeField
        End Get
        Set
            Me.longitudeField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummaryCrashSummaryCrashLocationLinearReferencingSystem
    
    ''' <summary>
    ''' NameOfRoadway has no IsNullable, so a Nothing name is omitted. The other three string
    ''' members are written as nil elements when Nothing, so code reading this XML should expect
    ''' both forms.
    ''' </summary>
    Private nameOfRoadwayField As String
    
    ''' <summary>
    ''' The roadway ID is kept as text, so leading zeros or letters in it are preserved as given.
    ''' </summary>
    Private iDOfRoadwayField As String
    
    Private nameOfIntersectingRoadwayField As String
    
    Private iDOfIntersectingRoadwayField As String
    
    ''' <summary>
    ''' Offset details, written as a nil element when Nothing because the property is marked
    ''' IsNullable.
    ''' </summary>
    Private offsetFromNearestLandmarkField As typeCaseSummaryCrashSummaryCrashLocationLinearReferencingSystemOffsetFromNearestLandmark
    
    '''<remarks/>
    Public Property NameOfRoadway() As String
        Get
            Return Me.nameOfRoadwayField
        End Get
        Set
            Me.nameOfRoadwayField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property IDOfRoadway() As String
        Get
            Return Me.iDOfRoadwayField
        End Get
        Set
            Me.iDOfRoadwayField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property NameOfIntersectingRoadway() As String
        Get
            Return Me.nameOfIntersectingRoadwayField
        End Get
        Set
            Me.nameOfIntersectingRoadwayField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property IDOfIntersectingRoadway() As String
        Get
            Return Me.iDOfIntersectingRoadwayField
        End Get
        Set
            Me.iDOfIntersectingRoadwayField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property OffsetFromNearestLandmark() As typeCaseSummaryCrashSummaryCrashLocationLinearReferencingSystemOffsetFromNearestLandmark
        Get
            Return Me.offsetFromNearestLandmarkField
        End Get
        Set
            Me.offsetFromNearestLandmarkField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummaryCrashSummaryCrashLocationLinearReferencingSystemOffsetFromNearestLandmark
    
    ''' <summary>
    ''' Distance is a Single. This class does not require UnitOfMeasure or
    ''' DirectionFromNearestLandmark to be set with it, so a distance of 0.5 with no unit is
    ''' accepted and written, leaving its meaning to whoever reads it.
    ''' </summary>
    Private distanceFromNearestLandmarkField As System.Nullable(Of Single)
    
    Private unitOfMeasureField As System.Nullable(Of typeCaseSummaryCrashSummaryCrashLocationLinearReferencingSystemOffsetFromNearestLandmarkUnitOfMeasure)
    
    Private directionFromNearestLandmarkField As System.Nullable(Of typeCaseSummaryCrashSummaryCrashLocationLinearReferencingSystemOffsetFromNearestLandmarkDirectionFromNearestLandmark)
    
    ''' <summary>
    ''' Landmark description text, written as nil when Nothing.
    ''' </summary>
    Private descriptionOfNearestLandmarkField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property DistanceFromNearestLandmark() As System.Nullable(Of Single)
        Get
            Return Me.distanceFromNearestLandmarkField
        End Get
        Set
            Me.distanceFromNearestLandmarkField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property UnitOfMeasure() As System.Nullable(Of typeCaseSummaryCrashSummaryCrashLocationLinearReferencingSystemOffsetFromNearestLandmarkUnitOfMeasure)
        Get
            Return Me.unitOfMeasureField
        End Get
        Set
            Me.unitOfMeasureField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property DirectionFromNearestLandmark() As System.Nullable(Of typeCaseSummaryCrashSummaryCrashLocationLinearReferencingSystemOffsetFromNearestLandmarkDirectionFromNearestLandmark)
        Get
            Return Me.directionFromNearestLandmarkField
        End Get
        Set
            Me.directionFromNearestLandmarkField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property DescriptionOfNearestLandmark() As String
        Get
            Return Me.descriptionOfNearestLandmarkField
        End Get
        Set
            Me.descriptionOfNearestLandmarkField = value
        End Set
    End Property
    
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.ct.gov/dot/schemas/CTCrash.xsd")>  _
Public Class typeCaseSummaryCrashSummaryRelationToJunction
    
    ''' <summary>
    ''' The only member of this class. Because RelationToJunction is itself marked IsNullable, the
    ''' junction data can appear as a nil outer element, or as a present element containing a nil
    ''' CrashSpecificLocation.
    ''' </summary>
    Private crashSpecificLocationField As System.Nullable(Of typeCaseSummaryCrashSummaryRelationToJunctionCrashSpecificLocation)
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property CrashSpecificLocation() As System.Nullable(Of typeCaseSummaryCrashSummaryRelationToJunctionCrashSpecificLocation)
        Get
            Return Me.crashSpecificLocationField
        End Get
        Set
            ' Stores the value with no check; whether it is written as nil depends only on whether
            ' it holds a value.
            Me.crashSpecificLocationField = value
        End Set
    End Property
End Class
