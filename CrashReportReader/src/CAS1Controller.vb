' Writes one validated crash report into a database through stored procedures, turning source
' codes into target codes along the way. PostCase drives the work. PostAccident inserts the
' accident row and takes the case number from the procedure's return value, and only a positive
' number lets vehicles, bicycles, occupants, nonmotorists and witnesses follow under it. Each Post
' method maps its fields, builds parameters with GetInputParameter, runs one procedure on a fresh
' connection from CurrentConfiguration, and then adds label text rows through
' PostMMUCCCrashElement. Nothing in this class groups the calls in a transaction, and every
' database error is rethrown wrapped with the failing method's name.
Imports CrashValidator
Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>
''' Holds only shared methods and no fields, so no state carries over from one case to the next. The
''' private constructor stops instances from being created, so every call goes through the class
''' name.
''' </summary>
Public NotInheritable Class CAS1Controller

    Private Sub New()
        'Do not allow instances of this class to be created.
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Object holding the case number PostAccident
    ''' produced. The incoming iDOTCaseNumber is only handed on to PostAccident, and the procedure
    ''' decides the final number. Child rows are posted in a fixed order: motor vehicles, commercial
    ''' vehicles, bicycles, drivers, passengers, bus passengers, nonmotorists and then witnesses.
    ''' Each loop null-checks every level down to the ID it needs and quietly skips an element that
    ''' lacks one, so a partial element never raises here.
    ''' </summary>
    Public Shared Function PostCase(ByVal iDOTCaseNumber As Integer, ByVal crash As CrashValidator.CrashesCrash)
        ' PostAccident also writes the crash-level MMUCC elements before it returns, so those rows
        ' exist before any vehicle or person row is posted under the same number.
        iDOTCaseNumber = PostAccident(iDOTCaseNumber, crash)

        ' A zero or negative number means the accident row gave no usable key. Every child post is
        ' then skipped and that number is returned as is.
        If iDOTCaseNumber > 0 Then
            If crash.MotorVehicle IsNot Nothing Then
                ' The element itself, VehicleInformation, VehicleUnitTypeAndNumber and a non-empty
                ' UnitNumber must all be present, or the vehicle is left out with no error or log.
                For Each vehicle In crash.MotorVehicle
                    If vehicle IsNot Nothing Then
                        If vehicle.VehicleInformation IsNot Nothing Then
                            If vehicle.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing Then
                                ' A non-empty UnitNumber goes through CInt. CInt rounds decimal
                                ' text such as "2.5" to the nearest even integer, here 2, and
                                ' throws InvalidCastException on text such as "A1". That exception
                                ' ends PostCase with the accident row and any earlier children
                                ' already written.
                                If Not String.IsNullOrEmpty(vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) Then
                                    'CR 211 removing TEST 88 record
                                    If Not CInt(vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) = 88 Then
                                        ' FirstHarmfulEvent.Value is read for every vehicle
                                        ' posted. If the crash has no first harmful event, this
                                        ' throws InvalidOperationException. GetObjectStruck uses
                                        ' the event to decide one of its struck-object codes.
                                        PostVehicle(iDOTCaseNumber, vehicle, crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Commercial vehicles go through the same PostVehicle as motor vehicles and share the
            ' unit-number key. A unit number that appears in both lists is therefore sent twice
            ' with the same DOTCaseNumber and TrafficUnitNumber.
            If crash.CommercialVehicle IsNot Nothing Then
                For Each vehicle In crash.CommercialVehicle
                    If vehicle IsNot Nothing Then
                        If vehicle.VehicleInformation IsNot Nothing Then
                            If vehicle.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing Then
                                If Not String.IsNullOrEmpty(vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) Then
                                    'CR 211 removing TEST 88 record
                                    If Not CInt(vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber) = 88 Then
                                        PostVehicle(iDOTCaseNumber, vehicle, crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Bicycles carry VehicleUnitTypeAndNumber directly rather than under
            ' VehicleInformation, so the null chain is one level shorter. They reach the vehicle
            ' procedure through PostBicycle.
            If crash.Bicycle IsNot Nothing Then
                For Each bicycle In crash.Bicycle
                    If bicycle IsNot Nothing Then
                        If bicycle.VehicleUnitTypeAndNumber IsNot Nothing Then
                            If Not String.IsNullOrEmpty(bicycle.VehicleUnitTypeAndNumber.UnitNumber) Then
                                'CR 211 removing TEST 88 record
                                If Not CInt(bicycle.VehicleUnitTypeAndNumber.UnitNumber) = 88 Then
                                    PostBicycle(iDOTCaseNumber, bicycle, crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value)
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Drivers, passengers and bus passengers all go through PostOccupant, keyed by
            ' PersonID. The same CInt rule as for unit numbers applies, so a non-numeric PersonID
            ' throws and stops the case.
            If crash.Driver IsNot Nothing Then
                For Each driver In crash.Driver
                    If driver IsNot Nothing Then
                        If driver.MotoristPersonalInformation IsNot Nothing Then
                            If Not String.IsNullOrEmpty(driver.MotoristPersonalInformation.PersonID) Then
                                'CR 211 removing TEST 88 record
                                If Not CInt(driver.MotoristPersonalInformation.PersonID) = 88 Then
                                    PostOccupant(iDOTCaseNumber, driver)
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Passengers follow the same path as drivers. Only PersonID is checked here;
            ' PostOccupant reads the rest of the motorist without further guards.
            If crash.Passenger IsNot Nothing Then
                For Each passenger In crash.Passenger
                    If passenger IsNot Nothing Then
                        If passenger.MotoristPersonalInformation IsNot Nothing Then
                            If Not String.IsNullOrEmpty(passenger.MotoristPersonalInformation.PersonID) Then
                                'CR 211 removing TEST 88 record
                                If Not CInt(passenger.MotoristPersonalInformation.PersonID) = 88 Then
                                    PostOccupant(iDOTCaseNumber, passenger)
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Bus passengers are posted the same way. Their seating position may arrive as a
            ' string rather than an enum, and PostOccupant handles that case separately.
            If crash.BusPassenger IsNot Nothing Then
                For Each passenger In crash.BusPassenger
                    If passenger IsNot Nothing Then
                        If passenger.MotoristPersonalInformation IsNot Nothing Then
                            If Not String.IsNullOrEmpty(passenger.MotoristPersonalInformation.PersonID) Then
                                'CR 211 removing TEST 88 record
                                If Not CInt(passenger.MotoristPersonalInformation.PersonID) = 88 Then
                                    PostOccupant(iDOTCaseNumber, passenger)
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Nonmotorists are split by PersonType. Type 3 goes to PostPedestrian, and it is the
            ' same test PostAccident uses to count NumberOfPedestrians. Every other type goes to
            ' the typeNonmotorist overload of PostOtherPersons.
            If crash.Nonmotorist IsNot Nothing Then
                For Each person In crash.Nonmotorist
                    If person IsNot Nothing Then
                        If person.NonmotoristPersonalInformation IsNot Nothing Then
                            If Not String.IsNullOrEmpty(person.NonmotoristPersonalInformation.PersonID) Then
                                'CR 211 removing TEST 88 record
                                If Not CInt(person.NonmotoristPersonalInformation.PersonID) = 88 Then
                                    If person.NonmotoristPersonalInformation.PersonType = 3 Then
                                        PostPedestrian(iDOTCaseNumber, person)
                                    Else
                                        PostOtherPersons(iDOTCaseNumber, person)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Witnesses resolve to the typeWitness overload of PostOtherPersons. Unlike the
            ' nonmotorist overload, that one posts no MMUCC elements afterwards.
            If crash.Witness IsNot Nothing Then
                For Each witness In crash.Witness
                    If witness IsNot Nothing Then
                        If witness.WitnessPersonalInformation IsNot Nothing Then
                            If Not String.IsNullOrEmpty(witness.WitnessPersonalInformation.PersonID) Then
                                'CR 211 removing TEST 88 record
                                If Not CInt(witness.WitnessPersonalInformation.PersonID) = 88 Then
                                    PostOtherPersons(iDOTCaseNumber, witness)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If
        ' Holds the number PostAccident returned, not the argument passed in, whether or not any
        ' children were posted.
        Return iDOTCaseNumber
    End Function

    ''' <summary>
    ''' Builds every accident-level value from CaseSummary.CrashSummary, runs [PostAccident], and
    ''' returns its return value as the case number. When that number is positive, it then posts six
    ''' crash-level MMUCC elements. The following are read without a null check and must be present,
    ''' or the method throws before anything is written: CaseSummary, CrashLocation,
    ''' GeospacialReferencingSystem, LinearReferencingSystem, CrashClassification, Narrative, the
    ''' first WeatherCondition, TrafficSurfaceCondition and
    ''' LawEnforcementSummary.OfficerInformation.
    ''' </summary>
    Private Shared Function PostAccident(ByVal iDOTCaseNumber As Integer, ByVal crash As CrashValidator.CrashesCrash)
        ' Starts as DBNull, but both branches below overwrite it, so the procedure always receives
        ' a date.
        Dim CrashDateTime As Object = System.DBNull.Value

        If crash.CaseSummary.CrashSummary.DateAndTimeOfCrash IsNot Nothing _
        AndAlso crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.HasValue AndAlso crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.HasValue Then

            ' Takes the date from CrashDate and adds the time of day from CrashTime. For example,
            ' CrashDate at midnight plus a CrashTime whose TimeOfDay is 14:30 gives that day at
            ' 14:30. If CrashDate already carries a time, the CrashTime is added to it rather than
            ' replacing it.
            CrashDateTime = crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashDate.Value + crash.CaseSummary.CrashSummary.DateAndTimeOfCrash.CrashTime.Value.TimeOfDay
        Else
            ' When the wrapper or either part is missing, the time of this run is sent instead of
            ' NULL.
            CrashDateTime = DateTime.Now
        End If

        ' The If here mixes DBNull and the coordinate, so the result is an Object holding either
        ' DBNull or the boxed value. The same holds for longitude on the next line.
        Dim Latitude As Object = If(crash.CaseSummary.CrashSummary.CrashLocation.GeospacialReferencingSystem.Latitude Is Nothing, DBNull.Value, crash.CaseSummary.CrashSummary.CrashLocation.GeospacialReferencingSystem.Latitude)
        Dim Longitude As Object = If(crash.CaseSummary.CrashSummary.CrashLocation.GeospacialReferencingSystem.Longitude Is Nothing, DBNull.Value, crash.CaseSummary.CrashSummary.CrashLocation.GeospacialReferencingSystem.Longitude)

        ' Source severities 0, 1 and 2 each shift up by one, so a source value of 1 is sent as 2.
        ' Any other severity leaves 0.
        Dim AccidentSeverity As Integer = 0

        If crash.CaseSummary.CrashSummary.CrashSeverity = 0 Then 'Fatal
            AccidentSeverity = 1
        ElseIf crash.CaseSummary.CrashSummary.CrashSeverity = 1 Then 'Personal Injury
            AccidentSeverity = 2
        ElseIf crash.CaseSummary.CrashSummary.CrashSeverity = 2 Then 'Property Damage
            AccidentSeverity = 3
        End If

        ' Set to 1 only for TypeOfIntersection codes 2 through 8. For example, 3 gives 1, while 1,
        ' 9 or 0 gives 0.
        Dim IsAtIntersection As Integer = 0
        If (crash.CaseSummary.CrashSummary.TypeOfIntersection > 1) And (crash.CaseSummary.CrashSummary.TypeOfIntersection < 9) Then
            IsAtIntersection = 1
        End If

        ' Source codes 1 to 4 pass through unchanged and 0 becomes 5. Any other code, or no offset
        ' object, sends 0.
        Dim UnitOfMeasure As Integer = 0
        If crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark IsNot Nothing Then
            If crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure = 1 Then
                UnitOfMeasure = 1
            ElseIf crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure = 2 Then
                UnitOfMeasure = 2
            ElseIf crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure = 3 Then
                UnitOfMeasure = 3
            ElseIf crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure = 4 Then
                UnitOfMeasure = 4
            ElseIf crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure = 0 Then
                UnitOfMeasure = 5
            End If
        End If

        ' The raw distance is stored here unscaled. LocationDescription further down divides a
        ' miles distance by ten, so the two can show different numbers for the same offset.
        Dim MeasureDistance As Object = DBNull.Value
        If crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark IsNot Nothing Then
            MeasureDistance = crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DistanceFromNearestLandmark
        End If

        ' The direction goes as its raw value into a Char parameter. LocationDescription turns the
        ' same value into text with ToString.
        Dim MeasureDirection As Object = DBNull.Value
        If crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark IsNot Nothing Then
            MeasureDirection = crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DirectionFromNearestLandmark
        End If

        Dim NearestLandmark As Object = DBNull.Value
        If crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark IsNot Nothing Then
            NearestLandmark = crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DescriptionOfNearestLandmark
        End If
        Dim PrivPropertyParkingLot As Integer = 0
        'Trafficway_class_type = 4 and Trafficway_Ownership_Type =2 then PrivPropertyParkingLot=1
        If crash.CaseSummary.CrashSummary.CrashClassification.TrafficwayClassType.Value = 4 And crash.CaseSummary.CrashSummary.CrashClassification.TrafficwayOwnershipType.Value = 2 Then
            PrivPropertyParkingLot = 1
        End If


        ' The code is picked from FirstHarmfulEvent alone, except for event 14, where
        ' MannerOfCrashCollisionImpact decides. For example, event 22 falls in the 19 to 39 group
        ' and gives 15. Events that are not listed leave 0. Every test reads
        ' FirstHarmfulEvent.Value, so an unset event throws on the first comparison.
        Dim CollisionType As Integer = 0
        If crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 1 Then
            CollisionType = 7
        ElseIf crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 2 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 3 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 5 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 6 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 7 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 8 Then
            CollisionType = 6
        ElseIf crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 4 Then
            CollisionType = 14
        ElseIf crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 9 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 11 Then
            CollisionType = 13
        ElseIf crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 10 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 12 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 15 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 99 Then
            CollisionType = 17
        ElseIf crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 13 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 16 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 17 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 18 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 40 Then
            CollisionType = 16
        ElseIf crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 19 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 20 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 21 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 22 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 23 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 24 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 25 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 26 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 27 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 28 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 29 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 30 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 31 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 32 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 33 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 34 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 35 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 36 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 37 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 38 Or crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 39 Then
            CollisionType = 15
        ElseIf crash.CaseSummary.CrashSummary.FirstHarmfulEvent.Value = 14 Then
            ' For event 14, manner codes 1 to 5 give 9, 10, 8, 4 and 5 in that order. Any other
            ' manner, including none, falls to the Else branch and gives 17.
            If crash.CaseSummary.CrashSummary.MannerOfCrashCollisionImpact = 1 Then
                CollisionType = 9
            ElseIf crash.CaseSummary.CrashSummary.MannerOfCrashCollisionImpact = 2 Then
                CollisionType = 10
            ElseIf crash.CaseSummary.CrashSummary.MannerOfCrashCollisionImpact = 3 Then
                CollisionType = 8
            ElseIf crash.CaseSummary.CrashSummary.MannerOfCrashCollisionImpact = 4 Then
                CollisionType = 4
            ElseIf crash.CaseSummary.CrashSummary.MannerOfCrashCollisionImpact = 5 Then
                CollisionType = 5
            Else
                CollisionType = 17
            End If
        End If

        ' Declared without a type, so it is inferred as Integer from 0. Codes 6, 97 and 99 all
        ' collapse to 9. For example, 4 gives 3 and 5 gives 2. A code outside the list, or no
        ' value, sends 0.
        Dim LightCondition = 0
        If crash.CaseSummary.CrashSummary.LightCondition IsNot Nothing Then
            'CR Dev change
            If crash.CaseSummary.CrashSummary.LightCondition.Value = 1 Then
                LightCondition = 1
            ElseIf crash.CaseSummary.CrashSummary.LightCondition.Value = 2 Then
                LightCondition = 4
            ElseIf crash.CaseSummary.CrashSummary.LightCondition.Value = 3 Then
                LightCondition = 5
            ElseIf crash.CaseSummary.CrashSummary.LightCondition.Value = 4 Then
                LightCondition = 3
            ElseIf crash.CaseSummary.CrashSummary.LightCondition.Value = 5 Then
                LightCondition = 2
            ElseIf crash.CaseSummary.CrashSummary.LightCondition.Value = 6 Then
                LightCondition = 9
            ElseIf crash.CaseSummary.CrashSummary.LightCondition.Value = 97 Then
                LightCondition = 9
            ElseIf crash.CaseSummary.CrashSummary.LightCondition.Value = 99 Then
                LightCondition = 9
            End If
        End If

        Dim AccidentOccurredOn As Integer = 0
        Dim OtherRoadwayFeature As Integer = 0
        Dim ConstructionOrMaintRelated As Integer = 0

        ' Only work-zone answer 2 gives 1. Answers 1 and 99 set 0 explicitly, and anything else
        ' keeps the default 0, so the column works as a yes flag.
        If crash.CaseSummary.CrashSummary.WorkZoneRelated IsNot Nothing AndAlso crash.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone.HasValue Then
            If crash.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone.Value = 1 Then
                ConstructionOrMaintRelated = 0
            ElseIf crash.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone.Value = 2 Then
                ConstructionOrMaintRelated = 1
            ElseIf crash.CaseSummary.CrashSummary.WorkZoneRelated.IsCrashRelatedToAWorkZone.Value = 99 Then
                ConstructionOrMaintRelated = 0
            End If
        End If

        ' Narrative is an array of strings. An empty array leaves Nothing here, while a null array
        ' throws on Length. The pieces are joined with NewLine, so {"A","B"} becomes "A", a
        ' newline, then "B".
        Dim Narrative As String = Nothing
        If crash.CaseSummary.CrashSummary.Narrative.Length > 0 Then
            Narrative = String.Empty
            For Each narr As String In crash.CaseSummary.CrashSummary.Narrative
                ' The test uses the running text length rather than the index. An empty first
                ' piece therefore adds no separator, so {"","B"} gives just "B".
                If Narrative.Length > 0 Then
                    Narrative += Environment.NewLine
                End If
                Narrative += narr
            Next

            ' The RTF check runs on the joined text, so only a first piece that starts with {\rtf1
            ' triggers conversion. The Windows Forms RichTextBox parses it and keeps only the
            ' plain text, and the Using block disposes the control afterwards.
            If Narrative.StartsWith("{\rtf1", StringComparison.OrdinalIgnoreCase) Then
                Using objRTB As New RichTextBox
                    objRTB.Rtf = Narrative
                    Narrative = objRTB.Text
                End Using
            End If

        End If

        ' Counts motor and commercial vehicles that have VehicleInformation, plus every non-null
        ' bicycle. This count applies neither the UnitNumber checks nor the 88 test PostCase uses,
        ' so it can differ from the number of vehicle rows actually posted.
        Dim NumberOfVehicles As Integer = 0
        If crash.MotorVehicle IsNot Nothing Then
            For Each v In crash.MotorVehicle
                If v IsNot Nothing Then
                    If v.VehicleInformation IsNot Nothing Then
                        NumberOfVehicles += 1
                    End If
                End If
            Next
        End If

        If crash.CommercialVehicle IsNot Nothing Then
            For Each v In crash.CommercialVehicle
                If v IsNot Nothing Then
                    If v.VehicleInformation IsNot Nothing Then
                        NumberOfVehicles += 1
                    End If
                End If
            Next
        End If
        If crash.Bicycle IsNot Nothing Then
            For Each bicycle In crash.Bicycle
                If bicycle IsNot Nothing Then
                    NumberOfVehicles += 1
                End If
            Next
        End If

        ' Counts nonmotorists of PersonType 3, the same test PostCase uses to route a person to
        ' PostPedestrian.
        Dim NumberOfPedestrians As Integer = 0
        If crash.Nonmotorist IsNot Nothing Then
            For Each nm In crash.Nonmotorist
                If nm IsNot Nothing Then
                    If nm.NonmotoristPersonalInformation IsNot Nothing Then
                        If nm.NonmotoristPersonalInformation.PersonType = 3 Then
                            NumberOfPedestrians += 1
                        End If
                    End If
                End If
            Next
        End If

        ' IDOfRoadway is converted with CInt inside an empty Catch. A non-numeric roadway ID such
        ' as "US-1" therefore leaves DBNull instead of failing the case.
        Dim RouteRoadNumber As Object = DBNull.Value
        If crash.CaseSummary.CrashSummary.CrashLocation IsNot Nothing AndAlso crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem IsNot Nothing AndAlso crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.IDOfRoadway IsNot Nothing Then
            Try
                RouteRoadNumber = CInt(crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.IDOfRoadway)
            Catch

            End Try
        End If

        ' Built in one of two ways. A non-empty intersecting roadway name wins and gives "INT "
        ' plus that name. Otherwise, when an offset object exists, the text is distance, unit,
        ' direction and landmark. With neither, DBNull is sent.
        Dim LocationDescription As Object = DBNull.Value
        If crash.CaseSummary.CrashSummary.CrashLocation IsNot Nothing AndAlso crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem IsNot Nothing Then
            If Not String.IsNullOrEmpty(crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.NameOfIntersectingRoadway) Then
                LocationDescription = "INT " + crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.NameOfIntersectingRoadway
            ElseIf crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark IsNot Nothing Then
                LocationDescription = String.Empty
                If crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DistanceFromNearestLandmark.HasValue Then
                    ' Unit is a Single. For unit code 2, the stored distance is divided by ten, so
                    ' 25 prints as "2.5 MI ". Code 0 also prints " MI" but without the division. A
                    ' code outside the list prints the number with no unit name.
                    Dim Unit As Single = crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DistanceFromNearestLandmark.Value
                    Dim UnitName As String = String.Empty
                    If crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure IsNot Nothing Then
                        If crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure = 1 Then
                            UnitName = " FT"
                        ElseIf crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure = 2 Then
                            UnitName = " MI"
                            Unit = Unit / 10      'Multiplies the distance by 0.1 if in miles
                        ElseIf crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure = 3 Then
                            UnitName = " M"
                        ElseIf crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure = 4 Then
                            UnitName = " KM"
                        ElseIf crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.UnitOfMeasure = 0 Then '0 or NA defaults to miles
                            UnitName = " MI"
                        End If
                    End If

                    ' The concatenation formats Unit with the current culture and leaves a
                    ' trailing space. Distance 25 with unit 2 and a landmark L, but no direction,
                    ' gives "2.5 MI L".
                    LocationDescription = LocationDescription & Unit & UnitName & " "
                End If
                ' Direction and landmark are each appended only when present. A missing direction
                ' therefore drops the " OF " joiner as well.
                If Not crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DirectionFromNearestLandmark Is Nothing Then
                    LocationDescription = LocationDescription & crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DirectionFromNearestLandmark.ToString() & " OF "
                End If
                If Not crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DescriptionOfNearestLandmark Is Nothing Then
                    LocationDescription = LocationDescription & crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.OffsetFromNearestLandmark.DescriptionOfNearestLandmark
                End If
            End If
        End If

        ' Only the first weather entry is used. An empty array throws IndexOutOfRangeException,
        ' and an unset first entry throws InvalidOperationException. The value is remapped in
        ' place, and because the branches are ElseIf, a result such as 2 becoming 8 is not matched
        ' again by the later test for 8. A code outside the list passes through unchanged.
        Dim WeatherCondition As Integer = crash.CaseSummary.CrashSummary.WeatherCondition(0).Value
        If WeatherCondition = 1 Then 'Clear
            WeatherCondition = 1
        ElseIf WeatherCondition = 2 Then 'Cloudy/Overcast
            WeatherCondition = 8
        ElseIf WeatherCondition = 3 Then 'Dusty
            WeatherCondition = 5
        ElseIf WeatherCondition = 4 Then 'Rain
            WeatherCondition = 2
        ElseIf WeatherCondition = 5 Then 'Hail/Sleet/Snow
            WeatherCondition = 3
        ElseIf WeatherCondition = 6 Then 'Fog/Smoke/Smog/ Mist
            WeatherCondition = 3
        ElseIf WeatherCondition = 7 Then 'Windy
            WeatherCondition = 4
        ElseIf WeatherCondition = 8 Then 'Sunny
            WeatherCondition = 6
        ElseIf WeatherCondition = 9 Then 'Dawn
            WeatherCondition = 7
        ElseIf WeatherCondition = 10 Then 'Dusk
            WeatherCondition = 6
        ElseIf WeatherCondition = 88 Then 'NA
            WeatherCondition = 9
        ElseIf WeatherCondition = 97 Then 'Other
            WeatherCondition = 8
        ElseIf WeatherCondition = 99 Then 'Unknown
            WeatherCondition = 9
        End If

        ' Throws if the surface condition is unset. The same in-place remap applies: for example,
        ' 4 gives 3 and 6 gives 8, and a code outside the list, such as 11, is sent as 11.
        Dim RoadSurfaceCondition As Integer = crash.CaseSummary.CrashSummary.TrafficSurfaceCondition.Value
        If RoadSurfaceCondition = 1 Then 'Dry
            RoadSurfaceCondition = 1
        ElseIf RoadSurfaceCondition = 2 Then 'Wet
            RoadSurfaceCondition = 2
        ElseIf RoadSurfaceCondition = 3 Then 'Snowy
            RoadSurfaceCondition = 3
        ElseIf RoadSurfaceCondition = 4 Then 'Icy
            RoadSurfaceCondition = 3
        ElseIf RoadSurfaceCondition = 5 Then 'Sandy
            RoadSurfaceCondition = 4
        ElseIf RoadSurfaceCondition = 6 Then 'Muddy
            RoadSurfaceCondition = 8
        ElseIf RoadSurfaceCondition = 7 Then 'Slushy
            RoadSurfaceCondition = 5
        ElseIf RoadSurfaceCondition = 8 Then 'Oily / Chemical
            RoadSurfaceCondition = 5
        ElseIf RoadSurfaceCondition = 9 Then 'Sewer Overflow
            RoadSurfaceCondition = 5
        ElseIf RoadSurfaceCondition = 10 Then 'Other
            RoadSurfaceCondition = 8
        ElseIf RoadSurfaceCondition = 88 Then 'NA
            RoadSurfaceCondition = 9
        ElseIf RoadSurfaceCondition = 97 Then 'Other
            RoadSurfaceCondition = 8
        ElseIf RoadSurfaceCondition = 99 Then 'Unknown
            RoadSurfaceCondition = 9
        End If


        ' With CommandType.StoredProcedure, SqlClient binds parameters by name, so their order
        ' below does not matter. Omitting a parameter that has no default, or adding one the
        ' procedure does not declare, makes ExecuteNonQuery throw.
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        ' Each call gets sixty seconds. A timeout surfaces as an exception and is wrapped by the
        ' Catch below like any other failure.
        cmd.CommandTimeout = 60
        cmd.CommandText = "[PostAccident]"

        ' The incoming number is passed in. The procedure's return value, not this parameter,
        ' becomes the case number.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DOTCaseNumber", SqlDbType.Int, iDOTCaseNumber))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AccidentDateTime", SqlDbType.DateTime, CrashDateTime))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AccidentSeverity", SqlDbType.Int, AccidentSeverity))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@NumberOfVehicles", SqlDbType.Int, NumberOfVehicles))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@NumberOfPedestrians", SqlDbType.Int, NumberOfPedestrians))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PoliceCaseNumber", SqlDbType.VarChar, crash.CaseSummary.CrashSummary.CaseIdentifier))
        ' CrashTownID goes through CInt with no guard, so a non-numeric town ID throws
        ' InvalidCastException before the connection is opened.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@TownCode", SqlDbType.Int, CInt(crash.CaseSummary.CrashSummary.CrashTownID)))
        ' Sent as its raw source code, unlike the other coded fields in this call, which are
        ' remapped above.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RouteClass", SqlDbType.Int, crash.CaseSummary.CrashSummary.CrashClassification.TrafficwayClassType))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RouteRoadNumber", SqlDbType.Int, RouteRoadNumber))
        ' These route, mile-marker and ramp fields have no source in the report and are always
        ' sent as NULL.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RouteLetter", SqlDbType.Char, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RouteDirection", SqlDbType.Int, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@MileMarker", SqlDbType.Real, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@OriginalMileMarker", SqlDbType.Real, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@OriginalMileMarkerRIS", SqlDbType.VarChar, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RampNumber", SqlDbType.Int, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RampLetter", SqlDbType.VarChar, DBNull.Value))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@IsAtIntersection", SqlDbType.Int, IsAtIntersection))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@IntersectingLeg1", SqlDbType.VarChar, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@IntersectingLeg2", SqlDbType.VarChar, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@IntersectingLeg3", SqlDbType.VarChar, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@IntersectingLeg4", SqlDbType.VarChar, DBNull.Value))

        ' NameOfRoadway fills both the route-name column and the road-name column.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AccidentRouteName", SqlDbType.VarChar, crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.NameOfRoadway))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AccidentRoadName", SqlDbType.VarChar, crash.CaseSummary.CrashSummary.CrashLocation.LinearReferencingSystem.NameOfRoadway))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@MeasureDistance", SqlDbType.Float, MeasureDistance))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@UnitOfMeasure", SqlDbType.Int, UnitOfMeasure))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@MeasureDirection", SqlDbType.Char, MeasureDirection))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@NearestLandmark", SqlDbType.VarChar, NearestLandmark))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PrivPropertyParkingLot", SqlDbType.Int, PrivPropertyParkingLot))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@LocationDescription", SqlDbType.VarChar, LocationDescription))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CollisionType", SqlDbType.Int, CollisionType))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@WeatherCondition", SqlDbType.Int, WeatherCondition))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RoadSurfaceCondition", SqlDbType.Int, RoadSurfaceCondition))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@LightCondition", SqlDbType.Int, LightCondition))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AccidentOccurredOn", SqlDbType.Int, AccidentOccurredOn))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@OtherRoadwayFeature", SqlDbType.Int, OtherRoadwayFeature))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@MedianBarrierPenetration", SqlDbType.Int, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@ConstructionOrMaintRelated", SqlDbType.Int, ConstructionOrMaintRelated))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AtFaultTrafficUnit", SqlDbType.Int, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@ContributingFactor", SqlDbType.Int, DBNull.Value))
        ' Every accident row is stamped as created by this reader at the current time, with
        ' RecordStatus 3 and a fixed note. The modified fields start as NULL.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RecordCreatedBy", SqlDbType.VarChar, "CrashReportReader"))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RecordCreated", SqlDbType.DateTime, DateTime.Now))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RecordModified", SqlDbType.DateTime, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RecordModifiedBy", SqlDbType.VarChar, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@Notes", SqlDbType.VarChar, "Converted from CAS2 format."))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RecordStatus", SqlDbType.Int, 3))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@Narrative", SqlDbType.VarChar, Narrative))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@OfficerFirstName", SqlDbType.VarChar, crash.CaseSummary.LawEnforcementSummary.OfficerInformation.OfficerFirstName))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@OfficerLastName", SqlDbType.VarChar, crash.CaseSummary.LawEnforcementSummary.OfficerInformation.OfficerLastName))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AssignedTo", SqlDbType.VarChar, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AcceptedDate", SqlDbType.DateTime, DBNull.Value))
        ' The diagram is passed through as VarChar, as it stands, with no conversion here.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DiagramImage", SqlDbType.VarChar, crash.CaseSummary.CrashSummary.Diagram))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@Latitude", SqlDbType.Float, Latitude))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@Longitude", SqlDbType.Float, Longitude))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RoadDeleted", SqlDbType.VarChar, DBNull.Value))

        ' Suspension and research statuses always start at 0 for a newly posted accident.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@SuspensionStatus", SqlDbType.Int, 0))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@ResearchStatus", SqlDbType.Int, 0))

        ' This ReturnValue parameter receives the procedure's RETURN value, which is the only way
        ' the case number comes back. It is read only after ExecuteNonQuery has finished.
        Dim prm As New SqlParameter("@RETURN_VALUE", SqlDbType.Int)
        prm.Direction = ParameterDirection.ReturnValue
        cmd.Parameters.Add(prm)

        Try
            ' A new connection is built and opened for every call from the configured connection
            ' string. Each post in a case therefore runs on its own connection.
            cmd.Connection = New SqlConnection(CurrentConfiguration.CAS1ConnectionString)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            ' Overwrites the argument with the procedure's return value. That value is what this
            ' method returns and what PostCase tests.
            iDOTCaseNumber = prm.Value
        Catch ex As Exception
            ' Every failure, including opening the connection, is rethrown as a plain Exception
            ' whose message names this method. The InnerException keeps the original error for
            ' callers that need its details.
            Throw New Exception("Exception in CAS1Controller.PostAccident: " + ex.Message, ex)
        Finally
            ' Runs on success and on failure, so the connection is closed before the wrapped
            ' exception leaves the method.
            If Not cmd.Connection.State = ConnectionState.Closed Then
                cmd.Connection.Close()
            End If
            cmd = Nothing
        End Try

        'Post MMUCC Elements
        If iDOTCaseNumber > 0 Then

            ' From here, each value is turned into text and written as one element row with no
            ' person and no vehicle. An absent value becomes an empty string rather than NULL, so
            ' all six rows are written even when the report lacks the data.
            Dim CrashSpecificLocation As String = String.Empty
            If crash.CaseSummary.CrashSummary.RelationToJunction IsNot Nothing Then
                If crash.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation.HasValue Then
                    ' ToString on the nullable enum gives the member name, or the number when the
                    ' value has no named member.
                    CrashSpecificLocation = crash.CaseSummary.CrashSummary.RelationToJunction.CrashSpecificLocation.ToString
                End If
            End If

            ' Each environment circumstance becomes a fixed label joined with ", ". For example,
            ' codes 1 and 3 give "Weather Conditions, Glare". A code outside the list adds no
            ' label, yet after an earlier label it still adds the separator, leaving a trailing ",
            ' ".
            Dim ContributingCircumstancesEnvironment As String = String.Empty
            If crash.CaseSummary.CrashSummary.ContributingCircumstancesEnvironment IsNot Nothing Then
                For Each enumType In crash.CaseSummary.CrashSummary.ContributingCircumstancesEnvironment
                    Dim circumstance As typeCaseSummaryCrashSummaryContributingCircumstancesEnvironment = enumType.Value
                    If ContributingCircumstancesEnvironment.Length > 0 Then
                        ContributingCircumstancesEnvironment += ", "
                    End If
                    If circumstance = 0 Then
                        ContributingCircumstancesEnvironment += "None"
                    ElseIf circumstance = 1 Then
                        ContributingCircumstancesEnvironment += "Weather Conditions"
                    ElseIf circumstance = 2 Then
                        ContributingCircumstancesEnvironment += "Visual Obstruction(s)"
                    ElseIf circumstance = 3 Then
                        ContributingCircumstancesEnvironment += "Glare"
                    ElseIf circumstance = 4 Then
                        ContributingCircumstancesEnvironment += "Animal(s) in Roadway"
                    ElseIf circumstance = 88 Then
                        ContributingCircumstancesEnvironment += "Not Applicable"
                    ElseIf circumstance = 97 Then
                        ContributingCircumstancesEnvironment += "Other"
                    ElseIf circumstance = 99 Then
                        ContributingCircumstancesEnvironment += "Unknown"
                    End If
                Next
            End If

            ' Road circumstances use the same join. For example, codes 6 and 7 give "Debris, Rut,
            ' Holes, Bumps", where the commas inside a label look the same as the separator.
            Dim ContributingCircumstancesRoad As String = String.Empty
            If crash.CaseSummary.CrashSummary.ContributingCircumstancesRoad IsNot Nothing Then
                For Each enumType In crash.CaseSummary.CrashSummary.ContributingCircumstancesRoad
                    Dim circumstance As typeCaseSummaryCrashSummaryContributingCircumstancesRoad = enumType.Value
                    If ContributingCircumstancesRoad.Length > 0 Then
                        ContributingCircumstancesRoad += ", "
                    End If
                    If circumstance = 0 Then
                        ContributingCircumstancesRoad += "None"
                    ElseIf circumstance = 1 Then
                        ContributingCircumstancesRoad += "Backup Due to Prior Crash"
                    ElseIf circumstance = 2 Then
                        ContributingCircumstancesRoad += "Backup Due to Prior Non-Recurring Incident"
                    ElseIf circumstance = 3 Then
                        ContributingCircumstancesRoad += "Backup Due to Regular Congestion"
                    ElseIf circumstance = 4 Then
                        ContributingCircumstancesRoad += "Toll Booth / Plaza Related"
                    ElseIf circumstance = 5 Then
                        ContributingCircumstancesRoad += "Road Surface Condition (wet, icy, snow, slush, etc.)"
                    ElseIf circumstance = 6 Then
                        ContributingCircumstancesRoad += "Debris"
                    ElseIf circumstance = 7 Then
                        ContributingCircumstancesRoad += "Rut, Holes, Bumps"
                    ElseIf circumstance = 8 Then
                        ContributingCircumstancesRoad += "Work Zone (construction / maintenance / utility)"
                    ElseIf circumstance = 9 Then
                        ContributingCircumstancesRoad += "Worn, Travel-Polished Surface"
                    ElseIf circumstance = 10 Then
                        ContributingCircumstancesRoad += "Obstruction in Roadway"
                    ElseIf circumstance = 11 Then
                        ContributingCircumstancesRoad += "Traffic Control Device Inoperative, Missing, or Obscured"
                    ElseIf circumstance = 12 Then
                        ContributingCircumstancesRoad += "Shoulders (none, low, soft, high)"
                    ElseIf circumstance = 13 Then
                        ContributingCircumstancesRoad += "Non-Highway Work"
                    ElseIf circumstance = 88 Then
                        ContributingCircumstancesRoad += "Not Applicable"
                    ElseIf circumstance = 97 Then
                        ContributingCircumstancesRoad += "Other"
                    ElseIf circumstance = 99 Then
                        ContributingCircumstancesRoad += "Unknown"
                    End If
                Next
            End If

            ' Stored as the enum member name through ToString, independent of the numeric
            ' CollisionType mapping used for the accident row.
            Dim FirstHarmfulEvent As String = String.Empty
            If crash.CaseSummary.CrashSummary.FirstHarmfulEvent.HasValue Then
                FirstHarmfulEvent = crash.CaseSummary.CrashSummary.FirstHarmfulEvent.ToString
            End If

            ' Stays empty when the location is unset or its code is outside the listed values, and
            ' is still posted as an empty element.
            Dim LocationOfFirstHarmfulEventRelativeToTheTrafficway As String = String.Empty

            If crash.CaseSummary.CrashSummary.LocationOfFirstHarmfulEventRelativeToTheTrafficway IsNot Nothing Then
                If crash.CaseSummary.CrashSummary.LocationOfFirstHarmfulEventRelativeToTheTrafficway = 1 Then 'On Roadway
                    LocationOfFirstHarmfulEventRelativeToTheTrafficway = "On Roadway"
                ElseIf crash.CaseSummary.CrashSummary.LocationOfFirstHarmfulEventRelativeToTheTrafficway = 2 Then 'Shoulder
                    LocationOfFirstHarmfulEventRelativeToTheTrafficway = "Shoulder"
                ElseIf crash.CaseSummary.CrashSummary.LocationOfFirstHarmfulEventRelativeToTheTrafficway = 3 Then 'Median
                    LocationOfFirstHarmfulEventRelativeToTheTrafficway = "Median"
                ElseIf crash.CaseSummary.CrashSummary.LocationOfFirstHarmfulEventRelativeToTheTrafficway = 4 Then 'Roadside
                    LocationOfFirstHarmfulEventRelativeToTheTrafficway = "Roadside"
                ElseIf crash.CaseSummary.CrashSummary.LocationOfFirstHarmfulEventRelativeToTheTrafficway = 5 Then 'Gore
                    LocationOfFirstHarmfulEventRelativeToTheTrafficway = "Gore"
                ElseIf crash.CaseSummary.CrashSummary.LocationOfFirstHarmfulEventRelativeToTheTrafficway = 6 Then 'Separator
                    LocationOfFirstHarmfulEventRelativeToTheTrafficway = "Separator"
                ElseIf crash.CaseSummary.CrashSummary.LocationOfFirstHarmfulEventRelativeToTheTrafficway = 7 Then 'In Parking Lane or Zone
                    LocationOfFirstHarmfulEventRelativeToTheTrafficway = "In Parking Lane or Zone"
                ElseIf crash.CaseSummary.CrashSummary.LocationOfFirstHarmfulEventRelativeToTheTrafficway = 8 Then 'Off Roadway, Location Unknown
                    LocationOfFirstHarmfulEventRelativeToTheTrafficway = "Off Roadway, Location Unknown"
                ElseIf crash.CaseSummary.CrashSummary.LocationOfFirstHarmfulEventRelativeToTheTrafficway = 9 Then 'Outside Right-of-Way (trafficway)
                    LocationOfFirstHarmfulEventRelativeToTheTrafficway = "Outside Right-of-Way (trafficway)"
                ElseIf crash.CaseSummary.CrashSummary.LocationOfFirstHarmfulEventRelativeToTheTrafficway = 99 Then 'Unknown
                    LocationOfFirstHarmfulEventRelativeToTheTrafficway = "Unknown"
                End If
            End If

            ' TypeOfIntersection is sent as its ToString text; the other five send the strings
            ' built above. Each call opens its own connection, so this block makes six round trips
            ' to the database.
            PostMMUCCCrashElement(iDOTCaseNumber, Nothing, Nothing, "C17. Type of Intersection", crash.CaseSummary.CrashSummary.TypeOfIntersection.ToString)
            PostMMUCCCrashElement(iDOTCaseNumber, Nothing, Nothing, "C16. Crash Specific Location", CrashSpecificLocation)
            PostMMUCCCrashElement(iDOTCaseNumber, Nothing, Nothing, "C14. Contributing Circumstances Environment", ContributingCircumstancesEnvironment)
            PostMMUCCCrashElement(iDOTCaseNumber, Nothing, Nothing, "C15. Contributing Circumstances Road", ContributingCircumstancesRoad)
            PostMMUCCCrashElement(iDOTCaseNumber, Nothing, Nothing, "C7. First Harmful Event", FirstHarmfulEvent)

            PostMMUCCCrashElement(iDOTCaseNumber, Nothing, Nothing, "C8. Location Of First Harmful Event Relative To The Trafficway", LocationOfFirstHarmfulEventRelativeToTheTrafficway)

        End If

        ' Returns the procedure's number even when it is zero or negative, and PostCase uses
        ' exactly this value to decide whether children follow.
        Return iDOTCaseNumber
    End Function

    ''' <summary>
    ''' Maps one motor or commercial vehicle to [PostVehicle], then posts its vehicle MMUCC
    ''' elements. VehicleInformation and VehicleUnitTypeAndNumber are read without checks because
    ''' PostCase has already confirmed them and a non-empty UnitNumber. firstHarmfulEvent is used
    ''' only by GetObjectStruck.
    ''' </summary>
    Private Shared Sub PostVehicle(ByVal iDOTCaseNumber As Integer, ByVal vehicle As CrashValidator.typeMotorVehicle, ByVal firstHarmfulEvent As CrashValidator.typeCaseSummaryCrashSummaryFirstHarmfulEvent)
        ' Repeats the CInt that already succeeded in PostCase, so the same text always gives the
        ' same unit number here.
        Dim UnitNumber As Integer = CInt(vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitNumber)

        ' Body types are grouped. For example, 4, 5 and 17 all give 14; 13, 14 and 97 give 25; and
        ' 8, 9 and 10 give 10. Any other code, or no body type, sends 0.
        Dim VehicleType As Integer = 0
        If vehicle.VehicleBodyType = 1 Or vehicle.VehicleBodyType = 2 Then 'Passenger Care or Van MiniVan or Multipurpose vehicle (MPV) - N/A
            VehicleType = 2
        ElseIf vehicle.VehicleBodyType = 3 Then 'Motor Home
            VehicleType = 13
        ElseIf vehicle.VehicleBodyType = 4 Or vehicle.VehicleBodyType = 5 Or vehicle.VehicleBodyType = 17 Then ' Pickup, Camper,  Trailing unit(pulled by Pickup)
            VehicleType = 14
        ElseIf vehicle.VehicleBodyType = 6 Then 'Mopeds
            VehicleType = 11
        ElseIf vehicle.VehicleBodyType = 7 Then 'Motorcycle
            VehicleType = 9
        ElseIf vehicle.VehicleBodyType = 8 Or vehicle.VehicleBodyType = 9 Or vehicle.VehicleBodyType = 10 Then
            VehicleType = 10
        ElseIf vehicle.VehicleBodyType = 11 Then
            VehicleType = 3
        ElseIf vehicle.VehicleBodyType = 12 Then
            VehicleType = 4
        ElseIf vehicle.VehicleBodyType = 13 Or vehicle.VehicleBodyType = 14 Or vehicle.VehicleBodyType = 97 Then
            VehicleType = 25
        ElseIf vehicle.VehicleBodyType = 15 Or vehicle.VehicleBodyType = 16 Then 'Construction | Farm Equipment
            VehicleType = 12
        ElseIf vehicle.VehicleBodyType = 18 Then 'Low Speed Vehicle.
            VehicleType = 23
        End If



        ' LogDirection values 0 to 3 become 1 to 4. Any other value, or no direction at all, sends
        ' 0.
        Dim DirectionOfTravel As Integer = 0
        If vehicle.VehicleInformation.DirectionOfTravelBeforeCrash IsNot Nothing Then
            If vehicle.VehicleInformation.DirectionOfTravelBeforeCrash.LogDirection IsNot Nothing _
            AndAlso vehicle.VehicleInformation.DirectionOfTravelBeforeCrash.LogDirection.HasValue Then

                If vehicle.VehicleInformation.DirectionOfTravelBeforeCrash.LogDirection.Value = 0 Then ' N
                    DirectionOfTravel = 1
                ElseIf vehicle.VehicleInformation.DirectionOfTravelBeforeCrash.LogDirection.Value = 1 Then ' E
                    DirectionOfTravel = 2
                ElseIf vehicle.VehicleInformation.DirectionOfTravelBeforeCrash.LogDirection.Value = 2 Then ' S
                    DirectionOfTravel = 3
                ElseIf vehicle.VehicleInformation.DirectionOfTravelBeforeCrash.LogDirection.Value = 3 Then ' W
                    DirectionOfTravel = 4
                End If
            End If
        End If

        ' Only the first two events are used, each mapped through GetObjectStruck. A missing or
        ' unset entry leaves 0 for that slot, so an event list of unset followed by 29 gives first
        ' 0 and second 3.
        Dim FirstObjectStruck As Integer = 0
        Dim SecondObjectStruck As Integer = 0
        If vehicle.VehicleInformation.SequenceOfEvents IsNot Nothing Then
            If vehicle.VehicleInformation.SequenceOfEvents.Length > 0 AndAlso vehicle.VehicleInformation.SequenceOfEvents(0).HasValue Then
                FirstObjectStruck = GetObjectStruck(vehicle.VehicleInformation.SequenceOfEvents(0).Value, firstHarmfulEvent)
            End If
            If vehicle.VehicleInformation.SequenceOfEvents.Length > 1 AndAlso vehicle.VehicleInformation.SequenceOfEvents(1).HasValue Then
                SecondObjectStruck = GetObjectStruck(vehicle.VehicleInformation.SequenceOfEvents(1).Value, firstHarmfulEvent)
            End If
        End If

        ' Only the first contributing circumstance is used. 0 gives 7; 2, 3 and 13 give 6; 5 gives
        ' 3; 7 and 8 give 2; 10 gives 5. Every other code, including 1, 4, 9, 88 and 99, gives 8. With
        ' no circumstance the value stays 0.
        Dim DefectiveEquipmentCode As Integer = 0 'Dictionary is empty in OLD legcay file
        If vehicle.VehicleInformation.ContributingCircumstancesVehicle IsNot Nothing AndAlso vehicle.VehicleInformation.ContributingCircumstancesVehicle.Length > 0 _
        AndAlso vehicle.VehicleInformation.ContributingCircumstancesVehicle(0).HasValue Then
            DefectiveEquipmentCode = vehicle.VehicleInformation.ContributingCircumstancesVehicle(0).Value
            If DefectiveEquipmentCode = 0 Then '0. None = 88 - Not Applicable
                DefectiveEquipmentCode = 7
            ElseIf DefectiveEquipmentCode = 2 Or DefectiveEquipmentCode = 3 Or DefectiveEquipmentCode = 13 Then 'Exhaust system = 2, Body, doors = 3, Truck coupling/trailer hitch = 13
                DefectiveEquipmentCode = 6
            ElseIf DefectiveEquipmentCode = 5 Then 'Power train = 5 - DtrainWheels 2 Steering is Missing 
                DefectiveEquipmentCode = 3
            ElseIf DefectiveEquipmentCode = 7 Or DefectiveEquipmentCode = 8 Then 'Tires = 7, wheels = 8
                DefectiveEquipmentCode = 2
            ElseIf DefectiveEquipmentCode = 10 Then 'Windows/windshield = 10
                DefectiveEquipmentCode = 5
            Else
                DefectiveEquipmentCode = 8
            End If
        End If

        ' Cargo codes 1 to 3 shift down by one, 6 gives 3, and 10 to 14 give 4 to 8. Codes 4, 5,
        ' 7, 8, 9 and 97 all give 9. Any other code, or no value, leaves 0, the same result as
        ' source code 1.
        Dim CargoBodyType As Integer = 0
        If vehicle.CargoBodyType.HasValue Then
            If vehicle.CargoBodyType.Value = 1 Then
                CargoBodyType = 0
            ElseIf vehicle.CargoBodyType.Value = 2 Then
                CargoBodyType = 1
            ElseIf vehicle.CargoBodyType.Value = 3 Then
                CargoBodyType = 2
            ElseIf vehicle.CargoBodyType.Value = 4 Then
                CargoBodyType = 9
            ElseIf vehicle.CargoBodyType.Value = 5 Then '05. Bulk Carrier / Tanker
                CargoBodyType = 9
            ElseIf vehicle.CargoBodyType.Value = 6 Then
                CargoBodyType = 3
            ElseIf vehicle.CargoBodyType.Value = 7 Then '07. Auto Transporter
                CargoBodyType = 9
            ElseIf vehicle.CargoBodyType.Value = 8 Then '08. Garbage / Refuse
                CargoBodyType = 9
            ElseIf vehicle.CargoBodyType.Value = 9 Then '09. Dump
                CargoBodyType = 9
            ElseIf vehicle.CargoBodyType.Value = 10 Then
                CargoBodyType = 4
            ElseIf vehicle.CargoBodyType.Value = 11 Then '11. Intermodal Chassis
                CargoBodyType = 5
            ElseIf vehicle.CargoBodyType.Value = 12 Then '12. Logging
                CargoBodyType = 6
            ElseIf vehicle.CargoBodyType.Value = 13 Then '13. Cargo Tank
                CargoBodyType = 7
            ElseIf vehicle.CargoBodyType.Value = 14 Then '14. Flatbed
                CargoBodyType = 8
            ElseIf vehicle.CargoBodyType.Value = 97 Then
                CargoBodyType = 9
            End If
        End If

        ' Becomes "Y" only when CommercialOrNoncommercial is 1 or 2. A missing carrier block or
        ' any other value keeps "N".
        Dim CommercialVehicle As String = "N"

        If vehicle.MotorCarrierIdentification IsNot Nothing Then
            If vehicle.MotorCarrierIdentification.CommercialOrNoncommercial IsNot Nothing AndAlso vehicle.MotorCarrierIdentification.CommercialOrNoncommercial.HasValue Then
                If vehicle.MotorCarrierIdentification.CommercialOrNoncommercial.Value = 1 Or vehicle.MotorCarrierIdentification.CommercialOrNoncommercial.Value = 2 Then
                    CommercialVehicle = "Y"
                End If
            End If
        End If

        ' UnitType 1 and 2 both give 1, 3 gives 4, and 4 or any other value gives 0.
        Dim UnitType As Integer = 0
        If vehicle.VehicleInformation.VehicleUnitTypeAndNumber IsNot Nothing Then
            If vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitType = 1 Then
                UnitType = 1 'Drivers
            ElseIf vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitType = 2 Then
                UnitType = 1 'Drivers
            ElseIf vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitType = 3 Then
                UnitType = 4 ' Passenger
            ElseIf vehicle.VehicleInformation.VehicleUnitTypeAndNumber.UnitType = 4 Then
                UnitType = 0 ' Motor Vehicle
            End If
        End If

        ' Carrier fields default to DBNull and are overwritten only when
        ' MotorCarrierIdentification exists. Inside it, a missing CarrierAddress leaves the four
        ' address fields as DBNull while the name and ID are still taken.
        Dim CarrierName As Object = DBNull.Value
        Dim CarrierAddressStreet As Object = DBNull.Value
        Dim CarrierAddressCity As Object = DBNull.Value
        Dim CarrierAddressStateCode As Object = DBNull.Value
        Dim CarrierAddressPostalCode As Object = DBNull.Value
        Dim CarrierIDTypeCode As Object = DBNull.Value
        Dim CarrierID As Object = DBNull.Value
        If vehicle.MotorCarrierIdentification IsNot Nothing Then
            CarrierName = vehicle.MotorCarrierIdentification.CarrierName

            If vehicle.MotorCarrierIdentification.CarrierAddress IsNot Nothing Then
                CarrierAddressStreet = vehicle.MotorCarrierIdentification.CarrierAddress.StreetAddressOrPostOfficeBox
                CarrierAddressCity = vehicle.MotorCarrierIdentification.CarrierAddress.City
                CarrierAddressStateCode = vehicle.MotorCarrierIdentification.CarrierAddress.StateCode
                CarrierAddressPostalCode = vehicle.MotorCarrierIdentification.CarrierAddress.PostalCode
            End If

            ' CarrierID further down takes the USDOT number even when it is empty, and in that
            ' case the ID type stays NULL.
            If Not String.IsNullOrEmpty(vehicle.MotorCarrierIdentification.USDOTNumber) Then
                CarrierIDTypeCode = "1"    'map V35s5 to 1
            End If

            CarrierID = vehicle.MotorCarrierIdentification.USDOTNumber
        End If

        ' An unset weight rating sends NULL; otherwise the rating goes as an Int.
        Dim GVW As Object = DBNull.Value
        If vehicle.GrossVehicleWeightRating.HasValue Then
            GVW = vehicle.GrossVehicleWeightRating.Value
        End If

        ' Both placard flags start as Nothing, not DBNull. With a display value present, 2 gives
        ' displayed "Y" and anything else gives "N". For example, display 1 gives displayed "N"
        ' and required "Y".
        Dim PlacardRequired As String = Nothing
        Dim PlacardDisplayed As String = Nothing
        If vehicle.HazardousMaterials IsNot Nothing Then
            If vehicle.HazardousMaterials.HazardousMaterialsPlacardDisplay.HasValue Then
                If vehicle.HazardousMaterials.HazardousMaterialsPlacardDisplay.Value = 2 Then 'Yes
                    PlacardDisplayed = "Y"
                Else
                    PlacardDisplayed = "N"
                End If


                'placard required is yes unless placard display is NA
                If vehicle.HazardousMaterials.HazardousMaterialsPlacardDisplay.Value = 88 Then 'NA
                    PlacardRequired = "N"
                Else
                    PlacardRequired = "Y"
                End If
            End If
        End If

        ' Starts as DBNull and becomes an empty string as soon as DamagedAreas exists, so an empty
        ' area list sends "" rather than NULL. Areas are joined with ", ", so 12 then 6 give
        ' "FRONT END, REAR END".
        Dim VehPartsDamaged As Object = DBNull.Value
        If vehicle.VehicleInformation.VehicleDamage IsNot Nothing Then

            If vehicle.VehicleInformation.VehicleDamage.DamagedAreas IsNot Nothing Then
                'See Generated code DamagedAreas is defined in class typeVehicleVehicleDamage.vb

                VehPartsDamaged = String.Empty
                For Each Value As Object In vehicle.VehicleInformation.VehicleDamage.DamagedAreas

                    ' TypeOf on Nothing is False, so null entries are skipped. VehPartsDamaged is
                    ' Object, so its Length and += are resolved at run time. A set code outside 1
                    ' to 12 still adds the separator with no text after it.
                    If Value IsNot Nothing And TypeOf Value Is typeVehicleVehicleDamageDamagedAreas Then
                        Dim vehicleVehicleDamageDamagedAreas As typeVehicleVehicleDamageDamagedAreas = Value
                        If VehPartsDamaged.Length > 0 Then
                            VehPartsDamaged += ", "
                        End If

                        If vehicleVehicleDamageDamagedAreas = 1 Then
                            VehPartsDamaged += "FRONT END RIGHT" 'RIGHTFRONTCORNER
                        ElseIf vehicleVehicleDamageDamagedAreas = 2 Then
                            VehPartsDamaged += "FRONT Q PANEL RIGHT" 'RIGHTFRONTSIDE
                        ElseIf vehicleVehicleDamageDamagedAreas = 3 Then
                            VehPartsDamaged += "DOOR RIGHT" 'RIGHTSIDE
                        ElseIf vehicleVehicleDamageDamagedAreas = 4 Then
                            VehPartsDamaged += "REAR Q PANEL RIGHT" 'RIGHTREARSIDE
                        ElseIf vehicleVehicleDamageDamagedAreas = 5 Then
                            VehPartsDamaged += "REAR END RIGHT" 'RIGHTREARCORNER
                        ElseIf vehicleVehicleDamageDamagedAreas = 6 Then
                            VehPartsDamaged += "REAR END" 'REAR
                        ElseIf vehicleVehicleDamageDamagedAreas = 7 Then
                            VehPartsDamaged += "REAR END LEFT" 'LEFTREARCORNER
                        ElseIf vehicleVehicleDamageDamagedAreas = 8 Then
                            VehPartsDamaged += "REAR Q PANEL LEFT" 'LEFTREARSIDE
                        ElseIf vehicleVehicleDamageDamagedAreas = 9 Then
                            VehPartsDamaged += "DOOR LEFT" 'LEFTSIDE
                        ElseIf vehicleVehicleDamageDamagedAreas = 10 Then
                            VehPartsDamaged += "FRONT Q PANEL LEFT" 'LEFTFRONTSIDE
                        ElseIf vehicleVehicleDamageDamagedAreas = 11 Then
                            VehPartsDamaged += "FRONT Q END LEFT" 'LEFTFRONTCORNER
                        ElseIf vehicleVehicleDamageDamagedAreas = 12 Then
                            VehPartsDamaged += "FRONT END" 'FRONT
                        End If
                    End If
                Next
            End If
        End If

        ' The body type's enum name goes out as text. A missing body type sends an empty string
        ' rather than NULL.
        Dim VehBodyType As String = String.Empty
        If vehicle.VehicleBodyType IsNot Nothing Then
            VehBodyType = vehicle.VehicleBodyType.ToString
        End If

        Dim VehicleRegistrationStateCode As Object = DBNull.Value
        If vehicle.MotorVehicleRegistrationStateAndYear IsNot Nothing Then
            VehicleRegistrationStateCode = vehicle.MotorVehicleRegistrationStateAndYear.MotorVehicleRegistrationState
        End If

        Dim VehicleInsurancePolicyNumber As Object = DBNull.Value
        Dim VehicleInsuranceCompanyName As Object = DBNull.Value
        ' Policy number and company come only from InsurancePolicy; without it, both stay NULL.
        If vehicle.InsurancePolicy IsNot Nothing Then
            VehicleInsurancePolicyNumber = vehicle.InsurancePolicy.PolicyNumber
            VehicleInsuranceCompanyName = vehicle.InsurancePolicy.NameOfIssuingInsuranceCompany
        End If


        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 60
        cmd.CommandText = "[PostVehicle]"

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DOTCaseNumber", SqlDbType.Int, iDOTCaseNumber))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@TrafficUnitNumber", SqlDbType.Int, UnitNumber))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleType", SqlDbType.Int, VehicleType))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DirectionOfTravel", SqlDbType.Int, DirectionOfTravel))
        ' Maneuver prefix and suffix and both object locations have no mapping and are always sent
        ' as 0.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleManeuverPrefix", SqlDbType.Int, 0))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleManeuverSuffix", SqlDbType.Int, 0))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@FirstObjectStruck", SqlDbType.Int, FirstObjectStruck))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@FirstObjectLocation", SqlDbType.Int, 0))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@SecondObjectStruck", SqlDbType.Int, SecondObjectStruck))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@SecondObjectLocation", SqlDbType.Int, 0))

        ' VIN, model year, make, towed-to location and plate are sent straight from the source
        ' without mapping.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VIN", SqlDbType.VarChar, vehicle.VehicleInformation.VehicleIdentificationNumber))

        ' Towed goes as its raw value into a Char parameter, or DBNull when absent.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@Towed", SqlDbType.Char, If(vehicle.VehicleInformation.Towed Is Nothing, DBNull.Value, vehicle.VehicleInformation.Towed.Value)))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DefectiveEquipmentCode", SqlDbType.Decimal, DefectiveEquipmentCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@NumberOfAxles", SqlDbType.Int, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CargoBodyType", SqlDbType.Int, CargoBodyType))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierName", SqlDbType.VarChar, CarrierName))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierAddressStreet", SqlDbType.VarChar, CarrierAddressStreet))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierAddressCity", SqlDbType.VarChar, CarrierAddressCity))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierAddressStateCode", SqlDbType.VarChar, CarrierAddressStateCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierAddressPostalCode", SqlDbType.VarChar, CarrierAddressPostalCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierSourceCode", SqlDbType.Char, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierIDTypeCode", SqlDbType.Char, CarrierIDTypeCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierID", SqlDbType.VarChar, CarrierID))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@GVW", SqlDbType.Int, GVW))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PlacardRequired", SqlDbType.Char, PlacardRequired))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PlacardDisplayed", SqlDbType.Char, PlacardDisplayed))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CommercialVehicle", SqlDbType.Char, CommercialVehicle))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@UnitType", SqlDbType.Int, UnitType))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehYear", SqlDbType.VarChar, vehicle.VehicleInformation.VehicleModelYear))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehMake", SqlDbType.VarChar, vehicle.VehicleInformation.VehicleMake))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehPartsDamaged", SqlDbType.VarChar, VehPartsDamaged))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehBodyType", SqlDbType.VarChar, VehBodyType))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleTowedToLocation", SqlDbType.NVarChar, vehicle.VehicleInformation.TowedTo))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleRegistrationNumber", SqlDbType.NVarChar, vehicle.MotorVehicleLicensePlateNumber))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleRegistrationStateCode", SqlDbType.NVarChar, VehicleRegistrationStateCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleInsurancePolicyNumber", SqlDbType.NVarChar, VehicleInsurancePolicyNumber))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleInsuranceCompanyName", SqlDbType.NVarChar, VehicleInsuranceCompanyName))

        ' The vehicle row is written before its MMUCC elements. If this call throws, no elements
        ' are posted for the unit, and PostCase stops before any later vehicle or person.
        Try
            cmd.Connection = New SqlConnection(CurrentConfiguration.CAS1ConnectionString)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS1Controller.PostVehicle: " + ex.Message, ex)
        Finally
            If Not cmd.Connection.State = ConnectionState.Closed Then
                cmd.Connection.Close()
            End If
            cmd = Nothing
        End Try

        'Post MMUCC Elements
        PostMMUCCVehicleElements(iDOTCaseNumber, UnitNumber, vehicle.VehicleInformation)

    End Sub

    'CR 102
    Private Shared Sub PostBicycle(ByVal iDOTCaseNumber As Integer, ByVal bicycle As CrashValidator.typeVehicle, ByVal firstHarmfulEvent As CrashValidator.typeCaseSummaryCrashSummaryFirstHarmfulEvent)
        ' Writes a bicycle as a vehicle row with VehicleType 5 through the same [PostVehicle]
        ' procedure, then posts its vehicle MMUCC elements. Carrier, weight, placard, registration
        ' and insurance fields have no source on typeVehicle and are sent as NULL, and the
        ' commercial flag is always "N".
        Dim UnitNumber As Integer = CInt(bicycle.VehicleUnitTypeAndNumber.UnitNumber)

        Dim VehicleType As Integer = 5 'Bicycle

        ' Cargo body type has no source for bicycles and stays 0.
        Dim CargoBodyType As Integer = 0

        Dim CarrierName As Object = DBNull.Value
        Dim CarrierAddressStreet As Object = DBNull.Value
        Dim CarrierAddressCity As Object = DBNull.Value
        Dim CarrierAddressStateCode As Object = DBNull.Value
        Dim CarrierAddressPostalCode As Object = DBNull.Value
        Dim CarrierIDTypeCode As Object = DBNull.Value
        Dim CarrierID As Object = DBNull.Value

        Dim GVW As Object = DBNull.Value

        Dim PlacardRequired As Object = DBNull.Value
        Dim PlacardDisplayed As Object = DBNull.Value

        Dim CommercialVehicle As String = "N"

        ' Same direction mapping as PostVehicle, read straight off the bicycle: values 0 to 3 give
        ' 1 to 4, and anything else gives 0.
        Dim DirectionOfTravel As Integer = 0
        If bicycle.DirectionOfTravelBeforeCrash IsNot Nothing Then
            If bicycle.DirectionOfTravelBeforeCrash.LogDirection IsNot Nothing _
            AndAlso bicycle.DirectionOfTravelBeforeCrash.LogDirection.HasValue Then

                If bicycle.DirectionOfTravelBeforeCrash.LogDirection.Value = 0 Then ' N
                    DirectionOfTravel = 1
                ElseIf bicycle.DirectionOfTravelBeforeCrash.LogDirection.Value = 1 Then ' E
                    DirectionOfTravel = 2
                ElseIf bicycle.DirectionOfTravelBeforeCrash.LogDirection.Value = 2 Then ' S
                    DirectionOfTravel = 3
                ElseIf bicycle.DirectionOfTravelBeforeCrash.LogDirection.Value = 3 Then ' W
                    DirectionOfTravel = 4
                End If
            End If
        End If

        ' Same two-slot mapping as PostVehicle. Only the first two events are used, and each goes
        ' through GetObjectStruck with the crash's first harmful event.
        Dim FirstObjectStruck As Integer = 0
        Dim SecondObjectStruck As Integer = 0
        If bicycle.SequenceOfEvents IsNot Nothing Then
            If bicycle.SequenceOfEvents.Length > 0 AndAlso bicycle.SequenceOfEvents(0).HasValue Then
                FirstObjectStruck = GetObjectStruck(bicycle.SequenceOfEvents(0).Value, firstHarmfulEvent)
            End If
            If bicycle.SequenceOfEvents.Length > 1 AndAlso bicycle.SequenceOfEvents(1).HasValue Then
                SecondObjectStruck = GetObjectStruck(bicycle.SequenceOfEvents(1).Value, firstHarmfulEvent)
            End If
        End If

        ' Declared as Decimal here rather than Integer, but fed by the same circumstance mapping
        ' PostVehicle uses. The parameter is Decimal in both paths.
        Dim DefectiveEquipmentCode As Decimal = 0
        If bicycle.ContributingCircumstancesVehicle IsNot Nothing AndAlso bicycle.ContributingCircumstancesVehicle.Length > 0 _
        AndAlso bicycle.ContributingCircumstancesVehicle(0).HasValue Then
            DefectiveEquipmentCode = bicycle.ContributingCircumstancesVehicle(0).Value
            If DefectiveEquipmentCode = 0 Then '0. None = 88 - Not Applicable
                DefectiveEquipmentCode = 7
            ElseIf DefectiveEquipmentCode = 2 Or DefectiveEquipmentCode = 3 Or DefectiveEquipmentCode = 13 Then 'Exhaust system = 2, Body, doors = 3, Truck coupling/trailer hitch = 13
                DefectiveEquipmentCode = 6
            ElseIf DefectiveEquipmentCode = 5 Then 'Power train = 5 - DtrainWheels 2 Steering is Missing 
                DefectiveEquipmentCode = 3
            ElseIf DefectiveEquipmentCode = 7 Or DefectiveEquipmentCode = 8 Then 'Tires = 7, wheels = 8
                DefectiveEquipmentCode = 2
            ElseIf DefectiveEquipmentCode = 10 Then 'Windows/windshield = 10
                DefectiveEquipmentCode = 5
            Else
                DefectiveEquipmentCode = 8
            End If
        End If

        ' Same unit-type mapping as PostVehicle: 1 and 2 give 1, 3 gives 4, and everything else
        ' gives 0.
        Dim UnitType As Integer = 0
        If bicycle.VehicleUnitTypeAndNumber IsNot Nothing Then
            If bicycle.VehicleUnitTypeAndNumber.UnitType = 1 Then
                UnitType = 1 'Drivers
            ElseIf bicycle.VehicleUnitTypeAndNumber.UnitType = 2 Then
                UnitType = 1 'Drivers
            ElseIf bicycle.VehicleUnitTypeAndNumber.UnitType = 3 Then
                UnitType = 4 ' Passenger
            ElseIf bicycle.VehicleUnitTypeAndNumber.UnitType = 4 Then
                UnitType = 0 ' Motor Vehicle
            End If
        End If

        ' Unlike PostVehicle, this walks DamagedAreas by index and tests HasValue before adding
        ' the separator, so unset entries leave no stray ", ". A set code outside 1 to 12 still
        ' adds one.
        Dim VehPartsDamaged As Object = DBNull.Value
        If bicycle.VehicleDamage IsNot Nothing Then

            If bicycle.VehicleDamage.DamagedAreas IsNot Nothing Then
                'See Generated code DamagedAreas is defined in class typeVehicleVehicleDamage.vb

                VehPartsDamaged = String.Empty
                ' LBound and UBound give 0 and Length minus 1. For an empty array the body never
                ' runs, and the value stays an empty string.
                For index = LBound(bicycle.VehicleDamage.DamagedAreas) To UBound(bicycle.VehicleDamage.DamagedAreas)
                    If bicycle.VehicleDamage.DamagedAreas(index).HasValue Then

                        Dim vehicleVehicleDamageDamagedAreas As CrashValidator.typeVehicleVehicleDamageDamagedAreas = bicycle.VehicleDamage.DamagedAreas(index).Value
                        If VehPartsDamaged.Length > 0 Then
                            VehPartsDamaged &= ", "
                        End If

                        If vehicleVehicleDamageDamagedAreas = 1 Then
                            VehPartsDamaged &= "FRONT END RIGHT" 'RIGHTFRONTCORNER
                        ElseIf vehicleVehicleDamageDamagedAreas = 2 Then
                            VehPartsDamaged &= "FRONT Q PANEL RIGHT" 'RIGHTFRONTSIDE
                        ElseIf vehicleVehicleDamageDamagedAreas = 3 Then
                            VehPartsDamaged &= "DOOR RIGHT" 'RIGHTSIDE
                        ElseIf vehicleVehicleDamageDamagedAreas = 4 Then
                            VehPartsDamaged &= "REAR Q PANEL RIGHT" 'RIGHTREARSIDE
                        ElseIf vehicleVehicleDamageDamagedAreas = 5 Then
                            VehPartsDamaged &= "REAR END RIGHT" 'RIGHTREARCORNER
                        ElseIf vehicleVehicleDamageDamagedAreas = 6 Then
                            VehPartsDamaged &= "REAR END" 'REAR
                        ElseIf vehicleVehicleDamageDamagedAreas = 7 Then
                            VehPartsDamaged &= "REAR END LEFT" 'LEFTREARCORNER
                        ElseIf vehicleVehicleDamageDamagedAreas = 8 Then
                            VehPartsDamaged &= "REAR Q PANEL LEFT" 'LEFTREARSIDE
                        ElseIf vehicleVehicleDamageDamagedAreas = 9 Then
                            VehPartsDamaged &= "DOOR LEFT" 'LEFTSIDE
                        ElseIf vehicleVehicleDamageDamagedAreas = 10 Then
                            VehPartsDamaged &= "FRONT Q PANEL LEFT" 'LEFTFRONTSIDE
                        ElseIf vehicleVehicleDamageDamagedAreas = 11 Then
                            VehPartsDamaged &= "FRONT Q END LEFT" 'LEFTFRONTCORNER
                        ElseIf vehicleVehicleDamageDamagedAreas = 12 Then
                            VehPartsDamaged &= "FRONT END" 'FRONT
                        End If
                    End If
                Next
            End If
        End If

        'Missing VehBody

        Dim VehicleRegistrationStateCode As Object = DBNull.Value

        Dim VehicleInsurancePolicyNumber As Object = DBNull.Value
        Dim VehicleInsuranceCompanyName As Object = DBNull.Value

        ' Uses the same procedure as PostVehicle, so bicycle rows share the vehicle table and its
        ' unit-number key under the case.
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 60
        cmd.CommandText = "[PostVehicle]"

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DOTCaseNumber", SqlDbType.Int, iDOTCaseNumber))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@TrafficUnitNumber", SqlDbType.Int, UnitNumber))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleType", SqlDbType.Int, VehicleType))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DirectionOfTravel", SqlDbType.Int, DirectionOfTravel))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleManeuverPrefix", SqlDbType.Int, 0))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleManeuverSuffix", SqlDbType.Int, 0))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@FirstObjectStruck", SqlDbType.Int, FirstObjectStruck))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@FirstObjectLocation", SqlDbType.Int, 0))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@SecondObjectStruck", SqlDbType.Int, SecondObjectStruck))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@SecondObjectLocation", SqlDbType.Int, 0))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VIN", SqlDbType.VarChar, bicycle.VehicleIdentificationNumber))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@Towed", SqlDbType.Char, If(bicycle.Towed Is Nothing, DBNull.Value, bicycle.Towed.Value)))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DefectiveEquipmentCode", SqlDbType.Decimal, DefectiveEquipmentCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@NumberOfAxles", SqlDbType.Int, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CargoBodyType", SqlDbType.Int, CargoBodyType))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierName", SqlDbType.VarChar, CarrierName))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierAddressStreet", SqlDbType.VarChar, CarrierAddressStreet))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierAddressCity", SqlDbType.VarChar, CarrierAddressCity))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierAddressStateCode", SqlDbType.VarChar, CarrierAddressStateCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierAddressPostalCode", SqlDbType.VarChar, CarrierAddressPostalCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierSourceCode", SqlDbType.Char, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierIDTypeCode", SqlDbType.Char, CarrierIDTypeCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CarrierID", SqlDbType.VarChar, CarrierID))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@GVW", SqlDbType.Int, GVW))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PlacardRequired", SqlDbType.Char, PlacardRequired))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PlacardDisplayed", SqlDbType.Char, PlacardDisplayed))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@CommercialVehicle", SqlDbType.Char, CommercialVehicle))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@UnitType", SqlDbType.Int, UnitType))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehYear", SqlDbType.VarChar, bicycle.VehicleModelYear))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehMake", SqlDbType.VarChar, bicycle.VehicleMake))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehPartsDamaged", SqlDbType.VarChar, VehPartsDamaged))
        ' Body type and registration number are sent as NULL for bicycles.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehBodyType", SqlDbType.VarChar, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleTowedToLocation", SqlDbType.NVarChar, bicycle.TowedTo))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleRegistrationNumber", SqlDbType.NVarChar, DBNull.Value))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleRegistrationStateCode", SqlDbType.NVarChar, VehicleRegistrationStateCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleInsurancePolicyNumber", SqlDbType.NVarChar, VehicleInsurancePolicyNumber))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleInsuranceCompanyName", SqlDbType.NVarChar, VehicleInsuranceCompanyName))

        ' The bicycle's MMUCC elements are posted only after this call returns without error.
        Try
            cmd.Connection = New SqlConnection(CurrentConfiguration.CAS1ConnectionString)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS1Controller.PostBicycle: " + ex.Message, ex)
        Finally
            If Not cmd.Connection.State = ConnectionState.Closed Then
                cmd.Connection.Close()
            End If
            cmd = Nothing
        End Try

        'Post MMUCC Elements
        PostMMUCCVehicleElements(iDOTCaseNumber, UnitNumber, bicycle)

    End Sub

    'CR 102
    Private Shared Sub PostOccupant(ByVal iDOTCaseNumber As Integer, ByVal motorist As CrashValidator.typeMotorist)
        ' Writes one driver, passenger or bus passenger to [PostOccupant], then posts two person
        ' MMUCC elements keyed by person and vehicle. Integer.Parse is used here instead of CInt.
        ' A PersonID such as "2.0", which CInt accepted in PostCase, therefore throws
        ' FormatException here, after the accident row is already written.
        Dim PersonID As Integer = Integer.Parse(motorist.MotoristPersonalInformation.PersonID)
        ' No earlier check guards this field. A missing unit number makes Integer.Parse throw
        ' ArgumentNullException and an empty one throws FormatException, ending the case.
        Dim MotorVehicleUnitNumberOfPerson As Integer = Integer.Parse(motorist.MotorVehicleUnitNumberOfPerson)

        ' SeatingPosition.Item is either a non-bus enum or, for buses, a string. Non-bus codes map
        ' position by position, for example 22 gives 5 and 52 gives 11, and any code not listed
        ' gives 15. If Item is neither type, or SeatingPosition is missing, 0 is sent.
        Dim SeatingPosition As Integer = 0
        If motorist.SeatingPosition IsNot Nothing Then
            If TypeOf motorist.SeatingPosition.Item Is typeMotoristSeatingPositionNonBusSeatingPosition Then
                Dim motoristSeatingPositionNonBusSeatingPosition As typeMotoristSeatingPositionNonBusSeatingPosition = motorist.SeatingPosition.Item
                If motoristSeatingPositionNonBusSeatingPosition = 11 Then 'FrontLeft = 1 DriverSeat = 11
                    SeatingPosition = 1
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 12 Then 'Front = 2 UNUSED
                    SeatingPosition = 2
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 13 Then 'FrontRight = 3 FrontRight11 = 13
                    SeatingPosition = 3
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 21 Then ' 21 MiddleLeft21 = 21 Second Row Left = 4
                    SeatingPosition = 4
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 22 Then 'Second Row Middle = 5 MiddleMiddle22 = 22
                    SeatingPosition = 5
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 23 Then 'Second Row Right = 6 MiddleRight23 = 23
                    SeatingPosition = 6
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 31 Then 'Third Row Left = 7, BackLeft31 = 31
                    SeatingPosition = 7
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 32 Then 'Third Row Middle = 8 UNUSED
                    SeatingPosition = 8
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 33 Then 'Third Row Right = 9, UNUSED
                    SeatingPosition = 9
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 50 Then 'Other / Unknown = 15 Unknown=50
                    SeatingPosition = 10
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 51 Then 'Enclosed cargo area (Moving one) = 12 EnclosedCargoAreaMoving51 = 51
                    SeatingPosition = 11
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 52 Then 'Enclosed Cargo area (Stationary one) = 12 EnclosedCargoAreaStationary
                    SeatingPosition = 11
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 53 Then 'Unenclosed Cargo area = 15 UnenclosedCargoArea = 53
                    SeatingPosition = 15
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 54 Then 'External carrying system = 13 ExternalCarrierOnBack = 54
                    SeatingPosition = 13
                ElseIf motoristSeatingPositionNonBusSeatingPosition = 55 Then 'External carrying system = 14 ExternalCarrierInFront = 55
                    SeatingPosition = 14
                Else
                    SeatingPosition = 15
                End If

            ElseIf TypeOf motorist.SeatingPosition.Item Is String Then
                'This field is a Bus when it has a leading zero
                Try
                    ' The bus seat string is converted to Integer, so "011" becomes 11 and gives
                    ' 1. Every other numeric string leaves 0, and a non-numeric one is caught by
                    ' the empty Catch and also leaves 0.
                    Dim motoristSeatingPositionNonBusSeatingPosition As Integer = motorist.SeatingPosition.Item
                    If motoristSeatingPositionNonBusSeatingPosition = 11 Then 'FrontLeft = 1 DriverSeat = 11
                        SeatingPosition = 1
                    End If
                    'CR 672 Will Not Fix
                Catch
                End Try
            End If
        End If

        Dim DOB As Nullable(Of DateTime) = Nothing
        If motorist.MotoristPersonalInformation.DateOfBirth IsNot Nothing _
            AndAlso motorist.MotoristPersonalInformation.DateOfBirth.BirthDate.HasValue Then
            DOB = motorist.MotoristPersonalInformation.DateOfBirth.BirthDate.Value
        End If

        ' Stays 0 when RestraintSystems is absent. A restraint of 0, 88 or 99 together with a
        ' helmet of 1, 88 or 99 gives 1; otherwise restraint codes 1 to 8 decide, then helmet
        ' codes. For example: restraint 0 with helmet 2 gives 6, restraint 97 with helmet 1 gives
        ' 8, and restraint 99 with helmet 0 gives 9.
        Dim ProtectionSystemUse As Integer = 0

        If motorist.RestraintSystems IsNot Nothing Then
            ' Missing restraint or helmet values count as 0, and the If turns each into a plain
            ' Integer so the tests below compare numbers.
            Dim restraintSystem As Integer = If(motorist.RestraintSystems.RestraintSystem Is Nothing, 0, motorist.RestraintSystems.RestraintSystem)
            Dim helmetUse As Integer = If(motorist.RestraintSystems.HelmetUse Is Nothing, 0, motorist.RestraintSystems.HelmetUse)
            If (restraintSystem = 0 Or restraintSystem = 88 Or restraintSystem = 99) And (helmetUse = 1 Or helmetUse = 88 Or helmetUse = 99) Then
                ProtectionSystemUse = 1
            ElseIf restraintSystem = 1 Then
                ProtectionSystemUse = 4
            ElseIf restraintSystem = 2 Then
                ProtectionSystemUse = 2
            ElseIf restraintSystem = 3 Then 'RestraintSystemOnly
                ProtectionSystemUse = 3
            ElseIf restraintSystem = 4 Then 'New 4. Unrestrained NotUsed
                ProtectionSystemUse = 9
            ElseIf restraintSystem = 5 Or restraintSystem = 6 Or restraintSystem = 7 Or restraintSystem = 8 Then ' Child restraint properly used = 5. ChildSafetySeatOnly, 6.TwoPointSpecialBeltOnly,7. Booster Seat only = 5 and 8. Combination Child Safety seat w/booster
                ProtectionSystemUse = 5
            ElseIf helmetUse = 2 Or helmetUse = 3 Or helmetUse = 4 Then 'New 2,3, and 4 map to 6.
                ProtectionSystemUse = 6
            ElseIf helmetUse = 1 Then 'New 1. Yes maps to 8
                ProtectionSystemUse = 8
            Else
                ProtectionSystemUse = 9
            End If
        End If

        ' Codes 2 to 6 give 1, 1 gives 2, 88 gives 3 and 99 gives 4. Anything else, including no
        ' deployment value, stays 0.
        Dim AirbagStatus As Integer = 0 'In the the old legacy file codes and description is empty
        If motorist.AirBagDeployment = 1 Then 'No ImminentCrashInflatedByManualOrAutosysManualOrAutosysCrashInflatedMissing
            AirbagStatus = 2
        ElseIf motorist.AirBagDeployment = 2 Or motorist.AirBagDeployment = 3 Or motorist.AirBagDeployment = 4 Or motorist.AirBagDeployment = 5 Or motorist.AirBagDeployment = 6 Then 'Missing (Front, side and combinations, curtain, unknown manual airbag and inflated due to over turn) = 1
            AirbagStatus = 1
        ElseIf motorist.AirBagDeployment = 88 Then 'Not Applicable
            AirbagStatus = 3
        ElseIf motorist.AirBagDeployment = 99 Then 'Unknown
            AirbagStatus = 4
        End If

        ' Source 2 and 3 swap places in the target: 2 gives 3 and 3 gives 2. Source 1 and 88 both
        ' give 1, 99 gives 5, and anything else gives 0.
        Dim EjectionStatus As Integer = 0
        If motorist.EjectionStatus = 1 Then 'No
            EjectionStatus = 1
        ElseIf motorist.EjectionStatus = 2 Then 'PartyEjectedUnknownIfTotallyOrPartiallyEjectedPartiallyEjectedMajorPartOfHeadShoulderAndArmsOrLegsIsOutsideTheVehiclesInteriorAtAnyTimeDuringCrash
            EjectionStatus = 3
        ElseIf motorist.EjectionStatus = 3 Then 'Totally
            EjectionStatus = 2
        ElseIf motorist.EjectionStatus = 88 Then 'Not Applicable
            EjectionStatus = 1 'This value does not map in old legacy dictionary.
        ElseIf motorist.EjectionStatus = 99 Then 'Unknown
            EjectionStatus = 5
        End If

        ' Gender 1 and 2 pass through, 99 becomes 9, and any other code or none gives 0. The
        ' pedestrian and other-person methods repeat this mapping.
        Dim Sex As Integer = 0
        If motorist.MotoristPersonalInformation.Gender = 1 Then 'M
            Sex = 1
        ElseIf motorist.MotoristPersonalInformation.Gender = 2 Then 'F
            Sex = 2
        ElseIf motorist.MotoristPersonalInformation.Gender = 99 Then ' Unknown
            Sex = 9
        End If

        ' A comma means "Last, First": the text before the first comma is the last name and the
        ' text after the last comma is the first name, both trimmed, so "DOE, JOHN" gives first
        ' "JOHN" and last "DOE". Without a comma, the first word is the first name and the last
        ' word is the last name. A single word becomes the last name with an empty first name. A
        ' missing NameOfPerson throws NullReferenceException.
        Dim FirstName As String = Nothing
        Dim LastName As String = Nothing
        Dim split() As String
        split = motorist.MotoristPersonalInformation.NameOfPerson.Split(",")
        If (split.Length > 1) Then
            LastName = If(split.GetUpperBound(0) > 0, split(0).Trim, String.Empty)
            FirstName = split(split.GetUpperBound(0)).Trim
        Else
            split = motorist.MotoristPersonalInformation.NameOfPerson.Split(" ")
            FirstName = If(split.GetUpperBound(0) > 0, split(0).Trim, String.Empty)
            LastName = split(split.GetUpperBound(0)).Trim
        End If

        'CR 655
        Dim EnforcementAction As String = Nothing
        ' Codes 0, 1, 2 and 4 give fixed labels. Code 3, and any code not listed, leaves Nothing.
        If motorist.MotoristPersonalInformation.ActionTakenByOfficer = 0 Then ' None
            EnforcementAction = "None" ' CR 655
        ElseIf motorist.MotoristPersonalInformation.ActionTakenByOfficer = 1 Then
            EnforcementAction = "Verbal Warning"
        ElseIf motorist.MotoristPersonalInformation.ActionTakenByOfficer = 2 Then
            EnforcementAction = "Written Warning"
        ElseIf motorist.MotoristPersonalInformation.ActionTakenByOfficer = 4 Then
            EnforcementAction = "Arrest"
        ElseIf motorist.MotoristPersonalInformation.ActionTakenByOfficer = 3 Then
            EnforcementAction = Nothing
        End If

        'CR 655
        Dim StatuteOrOrdinance As String = Nothing
        ' Statutes are joined with NewLine in source order. A missing or empty list leaves Nothing
        ' rather than an empty string.
        If motorist.MotoristPersonalInformation.ViolationStatutes IsNot Nothing AndAlso motorist.MotoristPersonalInformation.ViolationStatutes.Length > 0 Then
            StatuteOrOrdinance = String.Empty
            For Each Value In motorist.MotoristPersonalInformation.ViolationStatutes
                If StatuteOrOrdinance.Length > 0 Then
                    StatuteOrOrdinance += Environment.NewLine
                End If

                StatuteOrOrdinance += Value
            Next
        End If


        ' License and address fields start as DBNull. A present DriversLicense always supplies the
        ' issuing state, even when the number block is missing.
        Dim LicenseNumber As Object = DBNull.Value
        Dim LicenseState As Object = DBNull.Value
        Dim AddressStreet As Object = DBNull.Value
        Dim AddressCity As Object = DBNull.Value
        Dim AddressStateCode As Object = DBNull.Value
        Dim AddressPostalCode As Object = DBNull.Value

        If motorist.MotoristPersonalInformation IsNot Nothing Then
            'LicenseNumber
            If motorist.MotoristPersonalInformation.DriversLicense IsNot Nothing Then
                If motorist.MotoristPersonalInformation.DriversLicense.DriverLicenseNumberClassAndEndorsements IsNot Nothing Then
                    LicenseNumber = motorist.MotoristPersonalInformation.DriversLicense.DriverLicenseNumberClassAndEndorsements.LicenseNumber
                End If
                If True Then
                    LicenseState = motorist.MotoristPersonalInformation.DriversLicense.DriversLicenseIssuedBy
                End If
            End If

            If motorist.MotoristPersonalInformation.AddressOfPerson IsNot Nothing Then
                AddressStreet = motorist.MotoristPersonalInformation.AddressOfPerson.StreetAddressOrPostOfficeBox
                AddressCity = motorist.MotoristPersonalInformation.AddressOfPerson.City
                AddressStateCode = motorist.MotoristPersonalInformation.AddressOfPerson.StateCode
                AddressPostalCode = motorist.MotoristPersonalInformation.AddressOfPerson.PostalCode
            End If
        End If

        ' Status 1, 2 and 3 give A, B and C, 0 gives K and 4 gives N. Any other code, or an unset
        ' status, sends NULL.
        Dim InjuryClassification As Object = DBNull.Value
        If motorist.MotoristPersonalInformation.InjuryStatus.HasValue Then
            If motorist.MotoristPersonalInformation.InjuryStatus.Value = 1 Then     'possible injury
                InjuryClassification = "A"
            ElseIf motorist.MotoristPersonalInformation.InjuryStatus.Value = 2 Then 'NonIncapacitating
                InjuryClassification = "B"
            ElseIf motorist.MotoristPersonalInformation.InjuryStatus.Value = 3 Then 'Incapacitating
                InjuryClassification = "C"
            ElseIf motorist.MotoristPersonalInformation.InjuryStatus.Value = 0 Then 'iDOTDemoFatal =0 and Fatal =0
                InjuryClassification = "K"
            ElseIf motorist.MotoristPersonalInformation.InjuryStatus.Value = 4 Then ' NoApparentInjury=4 
                InjuryClassification = "N"
            End If
        End If

        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 60
        cmd.CommandText = "[PostOccupant]"

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DOTCaseNumber", SqlDbType.Int, iDOTCaseNumber))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PersonID", SqlDbType.Int, PersonID))
        ' Carries the motorist's unit number, the same value PostVehicle sends as
        ' TrafficUnitNumber for that vehicle.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleID", SqlDbType.Int, MotorVehicleUnitNumberOfPerson))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@InjuryClassification", SqlDbType.Char, InjuryClassification))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@SeatingPosition", SqlDbType.Int, SeatingPosition))
        ' The If mixes a Nullable date with DBNull, so the result is an Object: DBNull when unset,
        ' otherwise the boxed date.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DOB", SqlDbType.DateTime, If(DOB Is Nothing, DBNull.Value, DOB)))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@ProtectionSystemUse", SqlDbType.Int, ProtectionSystemUse))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AirbagStatus", SqlDbType.Int, AirbagStatus))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@EjectionStatus", SqlDbType.Int, EjectionStatus))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@Sex", SqlDbType.Int, Sex))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AlcoholOrDrugsCode", SqlDbType.Int, 0))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@FirstName", SqlDbType.VarChar, FirstName))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@LastName", SqlDbType.VarChar, LastName))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@LicenseNumber", SqlDbType.VarChar, LicenseNumber))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@LicenseState", SqlDbType.VarChar, LicenseState))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressStreet", SqlDbType.VarChar, AddressStreet))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressCity", SqlDbType.VarChar, AddressCity))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressStateCode", SqlDbType.VarChar, AddressStateCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressPostalCode", SqlDbType.VarChar, AddressPostalCode))

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@EnforcementAction", SqlDbType.NVarChar, EnforcementAction))
        ' Sends the PersonType enum's text rather than a mapped code.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@SubjectOfAction", SqlDbType.NVarChar, motorist.MotoristPersonalInformation.PersonType.ToString()))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@StatuteOrOrdinance", SqlDbType.NVarChar, StatuteOrOrdinance))

        Try
            cmd.Connection = New SqlConnection(CurrentConfiguration.CAS1ConnectionString)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception("Exception in CAS1Controller.PostOccupant: " + ex.Message, ex)
        Finally
            If Not cmd.Connection.State = ConnectionState.Closed Then
                cmd.Connection.Close()
            End If
            cmd = Nothing
        End Try

        'Post MMUCC Elements
        Dim ConditionOfPerson As String = GetConditionOfPerson(motorist.MotoristPersonalInformation.ConditionOfPersonAtTimeOfCrash)
        ' Unset entries are skipped without a separator. Each set action adds its enum member name
        ' through ToString, not a descriptive label.
        Dim DriverActions As String = String.Empty
        If motorist.DriverActions IsNot Nothing AndAlso motorist.DriverActions.Length > 0 Then
            For index = LBound(motorist.DriverActions) To UBound(motorist.DriverActions)
                If motorist.DriverActions(index).HasValue Then
                    Dim driverAction As typeMotoristDriverActions = motorist.DriverActions(index).Value
                    If DriverActions.Length > 0 Then
                        DriverActions += ", "
                    End If
                    DriverActions += driverAction.ToString()
                End If
            Next
        End If
        ' Both elements are sent even when their text is empty, so every occupant gets two element
        ' rows. They are computed only after the occupant row succeeds.
        PostMMUCCCrashElement(iDOTCaseNumber, PersonID, MotorVehicleUnitNumberOfPerson, "P17. Condition Of Person At Time Of Crash", ConditionOfPerson)
        PostMMUCCCrashElement(iDOTCaseNumber, PersonID, MotorVehicleUnitNumberOfPerson, "P14. Driver Actions", DriverActions)

    End Sub

    'CR 102
    Private Shared Sub PostPedestrian(ByVal iDOTCaseNumber As Integer, ByVal nonmotorist As CrashValidator.typeNonmotorist)
        ' Writes a pedestrian row, then the nonmotorist MMUCC elements. An absent DateOfBirth or
        ' an unset InjuryStatus goes as NULL. Names split
        ' on spaces only and are not trimmed, so "DOE, JOHN" gives first name "DOE," and last name
        ' "JOHN".
        Dim PersonID As Integer = CInt(nonmotorist.NonmotoristPersonalInformation.PersonID)

        Dim DOB As Nullable(Of DateTime) = Nothing
        ' Both DateOfBirth and the inner BirthDate are checked here.
        If nonmotorist.NonmotoristPersonalInformation.DateOfBirth IsNot Nothing _
            AndAlso nonmotorist.NonmotoristPersonalInformation.DateOfBirth.BirthDate.HasValue Then
            DOB = nonmotorist.NonmotoristPersonalInformation.DateOfBirth.BirthDate.Value
        End If

        ' Same gender mapping as PostOccupant: 1 and 2 pass through, 99 becomes 9, and anything
        ' else gives 0.
        Dim Sex As Integer = 0
        If nonmotorist.NonmotoristPersonalInformation.Gender = 1 Then 'M
            Sex = 1
        ElseIf nonmotorist.NonmotoristPersonalInformation.Gender = 2 Then 'F
            Sex = 2
        ElseIf nonmotorist.NonmotoristPersonalInformation.Gender = 99 Then ' Unknown
            Sex = 9
        End If


        Dim split() As String
        split = nonmotorist.NonmotoristPersonalInformation.NameOfPerson.Split(" ")
        Dim FirstName As String = If(split.GetUpperBound(0) > 0, split(0), String.Empty)
        ' A name with no spaces lands whole in LastName with an empty FirstName. A missing
        ' NameOfPerson throws NullReferenceException.
        Dim LastName As String = split(split.GetUpperBound(0))

        ' A direction is produced only when both DirectionIsUnknown and LogDirection are set. Then
        ' True gives 9; otherwise LogDirection 0 to 3 gives 1 to 4. If either is unset, 0 is sent,
        ' so DirectionIsUnknown True with no LogDirection still gives 0.
        Dim PedestrianDirection As Integer = 0
        If nonmotorist.DirectionWhichNonmotoristWasTraveling IsNot Nothing Then
            If nonmotorist.DirectionWhichNonmotoristWasTraveling.DirectionIsUnknown IsNot Nothing _
            AndAlso nonmotorist.DirectionWhichNonmotoristWasTraveling.DirectionIsUnknown.HasValue Then
                If nonmotorist.DirectionWhichNonmotoristWasTraveling.LogDirection IsNot Nothing _
                AndAlso nonmotorist.DirectionWhichNonmotoristWasTraveling.LogDirection.HasValue Then

                    If nonmotorist.DirectionWhichNonmotoristWasTraveling.DirectionIsUnknown.Value = True Then
                        PedestrianDirection = 9
                    ElseIf nonmotorist.DirectionWhichNonmotoristWasTraveling.LogDirection.Value = 0 Then ' N
                        PedestrianDirection = 1
                    ElseIf nonmotorist.DirectionWhichNonmotoristWasTraveling.LogDirection.Value = 1 Then ' E
                        PedestrianDirection = 2
                    ElseIf nonmotorist.DirectionWhichNonmotoristWasTraveling.LogDirection.Value = 2 Then ' S
                        PedestrianDirection = 3
                    ElseIf nonmotorist.DirectionWhichNonmotoristWasTraveling.LogDirection.Value = 3 Then ' W
                        PedestrianDirection = 4
                    End If
                End If
            End If

        End If

        ' The four address fields stay DBNull when AddressOfPerson is absent.
        Dim AddressStreet As Object = DBNull.Value
        Dim AddressCity As Object = DBNull.Value
        Dim AddressStateCode As Object = DBNull.Value
        Dim AddressPostalCode As Object = DBNull.Value

        If nonmotorist.NonmotoristPersonalInformation.AddressOfPerson IsNot Nothing Then
            AddressStreet = nonmotorist.NonmotoristPersonalInformation.AddressOfPerson.StreetAddressOrPostOfficeBox
            AddressCity = nonmotorist.NonmotoristPersonalInformation.AddressOfPerson.City
            AddressStateCode = nonmotorist.NonmotoristPersonalInformation.AddressOfPerson.StateCode
            AddressPostalCode = nonmotorist.NonmotoristPersonalInformation.AddressOfPerson.PostalCode
        End If

        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 60
        cmd.CommandText = "[PostPedestrian]"

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DOTCaseNumber", SqlDbType.Int, iDOTCaseNumber))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PersonID", SqlDbType.Int, PersonID))
        ' The injury code is sent without mapping, unlike the letters PostOccupant sends.
        ' An unset InjuryStatus goes as NULL.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@InjuryClassification", SqlDbType.Char, If(nonmotorist.NonmotoristPersonalInformation.InjuryStatus Is Nothing, DBNull.Value, nonmotorist.NonmotoristPersonalInformation.InjuryStatus.Value))) 'Old injury type = New person injury type.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DOB", SqlDbType.DateTime, If(DOB Is Nothing, DBNull.Value, DOB)))
        ' Pedestrian maneuver and the alcohol or drug code have no mapping and are always 0.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PedestrianManeuver", SqlDbType.Int, 0))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@Sex", SqlDbType.Int, Sex))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PedestrianDirection", SqlDbType.Int, PedestrianDirection))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AlcoholOrDrugsCode", SqlDbType.Int, 0))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@FirstName", SqlDbType.VarChar, FirstName))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@LastName", SqlDbType.VarChar, LastName))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressStreet", SqlDbType.VarChar, AddressStreet))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressCity", SqlDbType.VarChar, AddressCity))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressStateCode", SqlDbType.VarChar, AddressStateCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressPostalCode", SqlDbType.VarChar, AddressPostalCode))
        ' The role is fixed at "P" here, while PostOtherPersons derives its role from PersonType.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RoleCode", SqlDbType.Char, "P"))

        Try
            cmd.Connection = New SqlConnection(CurrentConfiguration.CAS1ConnectionString)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            Throw New Exception("Exception in CAS1Controller.PostPedestrian: " + ex.Message, ex)
        Finally
            If Not cmd.Connection.State = ConnectionState.Closed Then
                cmd.Connection.Close()
            End If
            cmd = Nothing
        End Try

        ' The nonmotorist MMUCC elements are written only after the pedestrian row succeeds. They
        ' are keyed by person, with no vehicle.
        PostCAS2NonMotoristElements(iDOTCaseNumber, PersonID, nonmotorist)

    End Sub

    'CR 102
    Private Shared Sub PostOtherPersons(ByVal iDOTCaseNumber As Integer, ByVal nonmotorist As CrashValidator.typeNonmotorist)
        ' Writes a nonmotorist who is not a pedestrian. The same space-only name split as
        ' PostPedestrian applies, and an absent DateOfBirth or an unset InjuryStatus goes as NULL.
        Dim PersonID As Integer = Integer.Parse(nonmotorist.NonmotoristPersonalInformation.PersonID)

        Dim DOB As Nullable(Of DateTime) = Nothing
        If nonmotorist.NonmotoristPersonalInformation.DateOfBirth IsNot Nothing _
            AndAlso nonmotorist.NonmotoristPersonalInformation.DateOfBirth.BirthDate.HasValue Then
            DOB = nonmotorist.NonmotoristPersonalInformation.DateOfBirth.BirthDate.Value
        End If

        Dim Sex As Integer = 0
        If nonmotorist.NonmotoristPersonalInformation.Gender = 1 Then 'M
            Sex = 1
        ElseIf nonmotorist.NonmotoristPersonalInformation.Gender = 2 Then 'F
            Sex = 2
        ElseIf nonmotorist.NonmotoristPersonalInformation.Gender = 99 Then ' Unknown
            Sex = 9
        End If

        Dim split() As String
        split = nonmotorist.NonmotoristPersonalInformation.NameOfPerson.Split(" ")
        Dim FirstName As String = If(split.GetUpperBound(0) > 0, split(0), String.Empty)
        Dim LastName As String = split(split.GetUpperBound(0))

        'CR 655
        Dim EnforcementAction As String = Nothing
        If nonmotorist.NonmotoristPersonalInformation.ActionTakenByOfficer = 0 Then ' None
            EnforcementAction = "None" ' CR 655
        ElseIf nonmotorist.NonmotoristPersonalInformation.ActionTakenByOfficer = 1 Then
            EnforcementAction = "Verbal Warning"
        ElseIf nonmotorist.NonmotoristPersonalInformation.ActionTakenByOfficer = 2 Then
            EnforcementAction = "Written Warning"
        ElseIf nonmotorist.NonmotoristPersonalInformation.ActionTakenByOfficer = 4 Then
            EnforcementAction = "Arrest"
        ElseIf nonmotorist.NonmotoristPersonalInformation.ActionTakenByOfficer = 3 Then
            EnforcementAction = Nothing
        End If

        'CR 655
        Dim StatuteOrOrdinance As String = Nothing
        If nonmotorist.NonmotoristPersonalInformation.ViolationStatutes IsNot Nothing AndAlso nonmotorist.NonmotoristPersonalInformation.ViolationStatutes.Length > 0 Then
            StatuteOrOrdinance = String.Empty
            For Each Value In nonmotorist.NonmotoristPersonalInformation.ViolationStatutes
                If StatuteOrOrdinance.Length > 0 Then
                    StatuteOrOrdinance += Environment.NewLine
                End If

                StatuteOrOrdinance += Value
            Next
        End If

        ' PersonType 1 gives "D", 9 gives "W", and every other type gives "U". Type 3 never
        ' arrives here, because PostCase routes it to PostPedestrian.
        Dim RoleCode As String = Nothing
        If nonmotorist.NonmotoristPersonalInformation.PersonType = 1 Then 'Driver = 1 D
            RoleCode = "D"
        ElseIf nonmotorist.NonmotoristPersonalInformation.PersonType = 9 Then 'W
            RoleCode = "W"
        Else 'All other person types - U 
            RoleCode = "U"
        End If

        Dim AddressStreet As Object = DBNull.Value
        Dim AddressCity As Object = DBNull.Value
        Dim AddressStateCode As Object = DBNull.Value
        Dim AddressPostalCode As Object = DBNull.Value

        If nonmotorist.NonmotoristPersonalInformation IsNot Nothing Then
            If nonmotorist.NonmotoristPersonalInformation.AddressOfPerson IsNot Nothing Then
                AddressStreet = nonmotorist.NonmotoristPersonalInformation.AddressOfPerson.StreetAddressOrPostOfficeBox
                AddressCity = nonmotorist.NonmotoristPersonalInformation.AddressOfPerson.City
                AddressStateCode = nonmotorist.NonmotoristPersonalInformation.AddressOfPerson.StateCode
                AddressPostalCode = nonmotorist.NonmotoristPersonalInformation.AddressOfPerson.PostalCode
            End If
        End If

        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 60
        cmd.CommandText = "[PostOtherPersons]"

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DOTCaseNumber", SqlDbType.Int, iDOTCaseNumber))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PersonID", SqlDbType.Int, PersonID))
        ' The raw InjuryStatus goes into a Char parameter without any letter mapping, and NULL
        ' when unset.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@InjuryClassification", SqlDbType.Char, If(nonmotorist.NonmotoristPersonalInformation.InjuryStatus Is Nothing, DBNull.Value, nonmotorist.NonmotoristPersonalInformation.InjuryStatus.Value))) ' Injury classification
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DOB", SqlDbType.DateTime, If(DOB Is Nothing, DBNull.Value, DOB)))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@Sex", SqlDbType.Int, Sex))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@FirstName", SqlDbType.VarChar, FirstName))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@LastName", SqlDbType.VarChar, LastName))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressStreet", SqlDbType.VarChar, AddressStreet))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressCity", SqlDbType.VarChar, AddressCity))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressStateCode", SqlDbType.VarChar, AddressStateCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressPostalCode", SqlDbType.VarChar, AddressPostalCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RoleCode", SqlDbType.Char, RoleCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@EnforcementAction", SqlDbType.NVarChar, EnforcementAction))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@SubjectOfAction", SqlDbType.NVarChar, nonmotorist.NonmotoristPersonalInformation.PersonType.ToString()))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@StatuteOrOrdinance", SqlDbType.NVarChar, StatuteOrOrdinance))
        ' Nonmotorists are not tied to a vehicle here, so the unit number is always sent as 0.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@TrafficUnitNumber", SqlDbType.Int, 0))

        Try
            cmd.Connection = New SqlConnection(CurrentConfiguration.CAS1ConnectionString)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            Throw New Exception("Exception in CAS1Controller.PostOtherPersons: " + ex.Message, ex)
        Finally
            If Not cmd.Connection.State = ConnectionState.Closed Then
                cmd.Connection.Close()
            End If
            cmd = Nothing
        End Try

        ' Unlike the witness overload, this one also posts the nonmotorist MMUCC elements after
        ' the row.
        PostCAS2NonMotoristElements(iDOTCaseNumber, PersonID, nonmotorist)

    End Sub

    'CR 102
    Private Shared Sub PostOtherPersons(ByVal iDOTCaseNumber As Integer, ByVal witness As CrashValidator.typeWitness)
        ' Writes a witness through the same [PostOtherPersons] procedure. The overload is chosen
        ' by the argument's type, typeWitness here versus typeNonmotorist. No MMUCC elements
        ' follow. Integer.Parse throws FormatException on text it cannot parse, ending the case.
        Dim PersonID As Integer = Integer.Parse(witness.WitnessPersonalInformation.PersonID)

        Dim DOB As Nullable(Of DateTime) = Nothing
        If witness.WitnessPersonalInformation.DateOfBirth IsNot Nothing _
            AndAlso witness.WitnessPersonalInformation.DateOfBirth.BirthDate.HasValue Then
            DOB = witness.WitnessPersonalInformation.DateOfBirth.BirthDate.Value
        End If

        Dim Sex As Integer = 0
        If witness.WitnessPersonalInformation.Gender = 1 Then 'M
            Sex = 1
        ElseIf witness.WitnessPersonalInformation.Gender = 2 Then 'F
            Sex = 2
        ElseIf witness.WitnessPersonalInformation.Gender = 99 Then ' Unknown
            Sex = 9
        End If

        ' Same space-only, untrimmed name split as the nonmotorist overload. A single word becomes
        ' the last name.
        Dim split() As String
        split = witness.WitnessPersonalInformation.NameOfPerson.Split(" ")
        Dim FirstName As String = If(split.GetUpperBound(0) > 0, split(0), String.Empty)
        Dim LastName As String = split(split.GetUpperBound(0))

        'CR 655
        Dim EnforcementAction As String = Nothing
        If witness.WitnessPersonalInformation.ActionTakenByOfficer = 0 Then ' None
            EnforcementAction = "None" ' CR 655
        ElseIf witness.WitnessPersonalInformation.ActionTakenByOfficer = 1 Then
            EnforcementAction = "Verbal Warning"
        ElseIf witness.WitnessPersonalInformation.ActionTakenByOfficer = 2 Then
            EnforcementAction = "Written Warning"
        ElseIf witness.WitnessPersonalInformation.ActionTakenByOfficer = 4 Then
            EnforcementAction = "Arrest"
        ElseIf witness.WitnessPersonalInformation.ActionTakenByOfficer = 3 Then
            EnforcementAction = Nothing
        End If

        'CR 655
        Dim StatuteOrOrdinance As String = Nothing
        If witness.WitnessPersonalInformation.ViolationStatutes IsNot Nothing AndAlso witness.WitnessPersonalInformation.ViolationStatutes.Length > 0 Then
            StatuteOrOrdinance = String.Empty
            For Each Value In witness.WitnessPersonalInformation.ViolationStatutes
                If StatuteOrOrdinance.Length > 0 Then
                    StatuteOrOrdinance += Environment.NewLine
                End If

                StatuteOrOrdinance += Value
            Next
        End If

        Dim RoleCode As String = Nothing
        If witness.WitnessPersonalInformation.PersonType = 1 Then 'Driver = 1 D
            RoleCode = "D"
        ElseIf witness.WitnessPersonalInformation.PersonType = 9 Then 'W
            RoleCode = "W"
        Else 'All other person types - U 
            RoleCode = "U"
        End If


        ' The status is assigned to a String and sent without a letter mapping. An unset status
        ' leaves Nothing.
        Dim InjuryClassification As String = Nothing
        If witness.WitnessPersonalInformation.InjuryStatus IsNot Nothing Then
            InjuryClassification = witness.WitnessPersonalInformation.InjuryStatus
        End If

        ' These fields start as Nothing rather than DBNull, and each part is copied only when
        ' present, so an absent part stays Nothing.
        Dim AddressStreet As String = Nothing
        Dim AddressCity As String = Nothing
        Dim AddressStateCode As String = Nothing
        Dim AddressPostalCode As String = Nothing

        If witness.WitnessPersonalInformation.AddressOfPerson IsNot Nothing Then
            If witness.WitnessPersonalInformation.AddressOfPerson.StreetAddressOrPostOfficeBox IsNot Nothing Then
                AddressStreet = witness.WitnessPersonalInformation.AddressOfPerson.StreetAddressOrPostOfficeBox
            End If
            If witness.WitnessPersonalInformation.AddressOfPerson.City IsNot Nothing Then
                AddressCity = witness.WitnessPersonalInformation.AddressOfPerson.City
            End If
            If witness.WitnessPersonalInformation.AddressOfPerson.StateCode IsNot Nothing Then
                AddressStateCode = witness.WitnessPersonalInformation.AddressOfPerson.StateCode
            End If
            If witness.WitnessPersonalInformation.AddressOfPerson.PostalCode IsNot Nothing Then
                AddressPostalCode = witness.WitnessPersonalInformation.AddressOfPerson.PostalCode
            End If

        End If

        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 60
        cmd.CommandText = "[PostOtherPersons]"

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DOTCaseNumber", SqlDbType.Int, iDOTCaseNumber))
        ' Sends the PersonID string as it stands, not the parsed PersonID above. The Int parameter
        ' converts it when the command runs.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PersonID", SqlDbType.Int, witness.WitnessPersonalInformation.PersonID))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@InjuryClassification", SqlDbType.Char, InjuryClassification))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DOB", SqlDbType.DateTime, If(DOB Is Nothing, DBNull.Value, DOB)))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@Sex", SqlDbType.Int, Sex))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@FirstName", SqlDbType.VarChar, FirstName))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@LastName", SqlDbType.VarChar, LastName))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressStreet", SqlDbType.VarChar, AddressStreet))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressCity", SqlDbType.VarChar, AddressCity))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressStateCode", SqlDbType.VarChar, AddressStateCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@AddressPostalCode", SqlDbType.VarChar, AddressPostalCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@RoleCode", SqlDbType.Char, RoleCode))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@EnforcementAction", SqlDbType.NVarChar, EnforcementAction))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@SubjectOfAction", SqlDbType.NVarChar, witness.WitnessPersonalInformation.PersonType.ToString()))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@StatuteOrOrdinance", SqlDbType.NVarChar, StatuteOrOrdinance))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@TrafficUnitNumber", SqlDbType.Int, 0))

        Try
            cmd.Connection = New SqlConnection(CurrentConfiguration.CAS1ConnectionString)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            Throw New Exception("Exception in CAS1Controller.PostOtherPersons: " + ex.Message, ex)
        Finally
            If Not cmd.Connection.State = ConnectionState.Closed Then
                cmd.Connection.Close()
            End If
            cmd = Nothing
        End Try

    End Sub

#Region "NonMotorist"

    ''' <summary>
    ''' Builds four text elements for one nonmotorist and posts them keyed by person only. Each
    ''' starts as an empty string, so an absent section still produces a row with "" as its value.
    ''' </summary>
    Private Shared Sub PostCAS2NonMotoristElements(ByVal iDOTCaseNumber As Integer, ByVal personID As Integer, ByVal nonmotorist As CrashValidator.typeNonmotorist)


        Dim NonMotoristActionOrCircumstancePriorToCrash As String = String.Empty

        If nonmotorist.NonMotoristActionOrCircumstancePriorToCrash IsNot Nothing Then

            ' The prior-crash action gets one label. A code outside the list leaves the text
            ' empty.
            If nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance IsNot Nothing AndAlso nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance.HasValue Then
                If nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance = 0 Then 'None
                    NonMotoristActionOrCircumstancePriorToCrash = "None"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance = 1 Then 'Crossing Roadway
                    NonMotoristActionOrCircumstancePriorToCrash = "Crossing Roadway"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance = 2 Then 'Waiting to Cross Roadway
                    NonMotoristActionOrCircumstancePriorToCrash = "Waiting to Cross Roadway"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance = 3 Then
                    NonMotoristActionOrCircumstancePriorToCrash = "Walking/Cycling along Roadway Along Traffic (In or Adjacent to Travel Lane)"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance = 4 Then
                    NonMotoristActionOrCircumstancePriorToCrash = "Walking/Cycling along Roadway Against Traffic (In or Adjacent to Travel Lane)"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance = 5 Then
                    NonMotoristActionOrCircumstancePriorToCrash = "Walking/Cycling on Sidewalk"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance = 6 Then
                    NonMotoristActionOrCircumstancePriorToCrash = "In Roadway - Other"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance = 7 Then
                    NonMotoristActionOrCircumstancePriorToCrash = "Adjacent to Roadway (e.g., Shoulder, Median)"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance = 8 Then
                    NonMotoristActionOrCircumstancePriorToCrash = "Working in Trafficway for Incident Response"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance = 97 Then 'Other
                    NonMotoristActionOrCircumstancePriorToCrash = "Other"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ActionOrCircumstance = 99 Then 'Unknown
                    NonMotoristActionOrCircumstancePriorToCrash = "Unknown"
                End If
            End If

            ' The school answer is appended after the action with ", ". For example, action 1 with
            ' school answer 2 gives "Crossing Roadway, Going to or from school - Yes". With no
            ' action, the school text stands alone.
            If nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ToOrFromSchool.HasValue Then
                If NonMotoristActionOrCircumstancePriorToCrash.Length > 0 Then
                    NonMotoristActionOrCircumstancePriorToCrash += ", "
                End If
                If nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ToOrFromSchool = 2 Then 'Yes
                    NonMotoristActionOrCircumstancePriorToCrash += "Going to or from school - Yes"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ToOrFromSchool = 1 Then 'No
                    NonMotoristActionOrCircumstancePriorToCrash += "Going to or from school - No"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ToOrFromSchool = 88 Then 'NA
                    NonMotoristActionOrCircumstancePriorToCrash += "Going to or from school - Not Applicable"
                ElseIf nonmotorist.NonMotoristActionOrCircumstancePriorToCrash.ToOrFromSchool = 99 Then 'Unknown
                    NonMotoristActionOrCircumstancePriorToCrash += "Going to or from school - Unknown"
                End If
            End If

        End If

        Dim NonMotoristActionsOrCircumstancesAtTimeofCrash As String = String.Empty

        ' The time-of-crash actions are joined with ", " by index, with unset entries skipped. For
        ' example, 2 then 9 gives "Dart/Dash, Not Visible (Dark Clothing, No Lighting, etc.)".
        If nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash IsNot Nothing AndAlso nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash.Length > 0 Then
            For index = LBound(nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash) To UBound(nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash)
                If nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash(index).HasValue Then
                    Dim nonMotoristActionOrCircumstance As CrashValidator.typeNonmotoristActionOrCircumstance = nonmotorist.NonMotoristActionsOrCircumstancesAtTimeofCrash(index).Value
                    If NonMotoristActionsOrCircumstancesAtTimeofCrash.Length > 0 Then
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += ", "
                    End If
                    If nonMotoristActionOrCircumstance = 1 Then 'NoImproperAction
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "No Improper Action"
                    ElseIf nonMotoristActionOrCircumstance = 2 Then 'DartDash
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Dart/Dash"
                    ElseIf nonMotoristActionOrCircumstance = 3 Then 'FailureToYieldRightOfWay
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Failure to Yield Right-Of-Way"
                    ElseIf nonMotoristActionOrCircumstance = 4 Then 'FailureToObeyTrafficSignsOfficerOrLocalTrafficControls
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Failure to Obey Traffic Signs, Signals, or Officer"
                    ElseIf nonMotoristActionOrCircumstance = 5 Then 'InRoadwayImproperlyStandingLyingWorkingPlaying
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "In Roadway Improperly (Standing, Lying, Working, Playing)"
                    ElseIf nonMotoristActionOrCircumstance = 6 Then 'DisabledVehicleRelatedWorkingOnPushingLeavingApproaching
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Disabled Vehicle Related (Working on, Pushing, Leaving/Approaching)"
                    ElseIf nonMotoristActionOrCircumstance = 7 Then 'EnteringExitingParkedStandingVehicle
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Entering/Exiting Parked/Standing Vehicle"
                    ElseIf nonMotoristActionOrCircumstance = 8 Then 'InattentiveTalkingEatingEtc
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Inattentive (Talking, Eating, etc.)"
                    ElseIf nonMotoristActionOrCircumstance = 9 Then 'NotVisibleDarkClothingNoLightingEtc
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Not Visible (Dark Clothing, No Lighting, etc.)"
                    ElseIf nonMotoristActionOrCircumstance = 10 Then 'ImproperTurnMerge
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Improper Turn/Merge"
                    ElseIf nonMotoristActionOrCircumstance = 11 Then 'ImproperPassing
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Improper Passing"
                    ElseIf nonMotoristActionOrCircumstance = 12 Then 'WrongWayRidingOrWalking
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Wrong-Way Riding or Walking"
                    ElseIf nonMotoristActionOrCircumstance = 13 Then 'UseOfElectronicDevice
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Use of Electronic Device"
                    ElseIf nonMotoristActionOrCircumstance = 88 Then 'NA
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Not Applicable"
                    ElseIf nonMotoristActionOrCircumstance = 97 Then 'Other
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Other"
                    ElseIf nonMotoristActionOrCircumstance = 99 Then 'Unknown
                        NonMotoristActionsOrCircumstancesAtTimeofCrash += "Unknown"
                    End If
                End If
            Next

        End If

        Dim NonMotoristLocationAtTimeOfCrash As String = String.Empty
        ' Each listed location code maps to one label. Codes outside the list leave the text
        ' empty.
        If nonmotorist.NonMotoristLocationAtTimeOfCrash <> Nothing Then
            'See Dictionary for Values
            If nonmotorist.NonMotoristLocationAtTimeOfCrash = 1 Then
                NonMotoristLocationAtTimeOfCrash += "Intersection-Marked Crosswalk"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 2 Then
                NonMotoristLocationAtTimeOfCrash += "Intersection-Unmarked Crosswalk"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 3 Then
                NonMotoristLocationAtTimeOfCrash += "Intersection – Other"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 4 Then
                NonMotoristLocationAtTimeOfCrash += "Midblock-Marked Crosswalk"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 5 Then 'TravelLaneOtherLocation
                NonMotoristLocationAtTimeOfCrash += "Travel Lane-Other Location"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 6 Then ' BikeLane
                NonMotoristLocationAtTimeOfCrash += "Bicycle Lane"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 7 Then 'ShoulderRoadside
                NonMotoristLocationAtTimeOfCrash += "Shoulder/Roadside"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 8 Then 'Sidewalk
                NonMotoristLocationAtTimeOfCrash += "Sidewalk"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 9 Then 'MedianCrossingIsland
                NonMotoristLocationAtTimeOfCrash += "Median/Crossing Island"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 10 Then 'DriveWayAccess
                NonMotoristLocationAtTimeOfCrash += "Driveway Access"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 11 Then 'ShareUsePathOrTrail
                NonMotoristLocationAtTimeOfCrash += "Shared-Use Path or Trail"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 12 Then 'NonTrafficwayArea
                NonMotoristLocationAtTimeOfCrash += "Non-Trafficway Area"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 13 Then 'SharrowNotUsed
                NonMotoristLocationAtTimeOfCrash += "Sharrow"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 97 Then 'Other
                NonMotoristLocationAtTimeOfCrash += "Other"
            ElseIf nonmotorist.NonMotoristLocationAtTimeOfCrash = 99 Then 'Unknown
                NonMotoristLocationAtTimeOfCrash += "Unknown"
            End If
        End If

        ' Shares GetConditionOfPerson with PostOccupant, so both paths produce identical condition
        ' labels.
        Dim ConditionOfPerson As String = GetConditionOfPerson(nonmotorist.NonmotoristPersonalInformation.ConditionOfPersonAtTimeOfCrash)

        ' All four elements carry the person ID with no vehicle, and each call opens its own
        ' connection.
        PostMMUCCCrashElement(iDOTCaseNumber, personID, Nothing, "P23. NonMotorist Action Or Circumstance Prior To Crash", NonMotoristActionOrCircumstancePriorToCrash)
        PostMMUCCCrashElement(iDOTCaseNumber, personID, Nothing, "P24. NonMotorist Actions Or Circumstances At Time Of Crash", NonMotoristActionsOrCircumstancesAtTimeofCrash)
        PostMMUCCCrashElement(iDOTCaseNumber, personID, Nothing, "P17. Condition Of Person At Time Of Crash", ConditionOfPerson)
        PostMMUCCCrashElement(iDOTCaseNumber, personID, Nothing, "P25. NonMotorist Location At Time Of Crash", NonMotoristLocationAtTimeOfCrash)


    End Sub
#End Region

#Region "Post MMUCCCrashElements"


#Region "MMUCC Vehicle"

    ''' <summary>
    ''' Turns a vehicle's action, contributing circumstances and event sequence into three element
    ''' rows keyed by case and unit number, with no person. It takes typeVehicle, so PostVehicle
    ''' passes VehicleInformation and PostBicycle passes the bicycle itself.
    ''' </summary>
    Private Shared Sub PostMMUCCVehicleElements(ByVal iDOTCaseNumber As Integer, ByVal vehicleID As Integer, ByVal vehicle As CrashValidator.typeVehicle)

        ' Written as the action's ToString text, or an empty string when absent.
        Dim VehicleAction As String = If(vehicle.VehicleAction Is Nothing, String.Empty, vehicle.VehicleAction.ToString)

        Dim ContributingCircumstancesVehicle As String = String.Empty
        If vehicle.ContributingCircumstancesVehicle IsNot Nothing AndAlso vehicle.ContributingCircumstancesVehicle.Length > 0 Then
            ' The loop runs over Object. A set nullable boxes to its enum value and passes the
            ' TypeOf test, while an unset one boxes to Nothing and is skipped.
            For Each circumsVehicle As Object In vehicle.ContributingCircumstancesVehicle
                If circumsVehicle IsNot Nothing And TypeOf circumsVehicle Is typeVehicleContributingCircumstancesVehicle Then
                    Dim circ = CType(circumsVehicle, typeVehicleContributingCircumstancesVehicle)
                    ' Code 0 is dropped entirely, adding neither separator nor label. For example,
                    ' codes 0, 1 and 7 give "Brakes, Tires".
                    If circ <> 0 Then   'none
                        If ContributingCircumstancesVehicle.Length > 0 Then
                            ContributingCircumstancesVehicle += ", "
                        End If
                        If circ = 1 Then 'Brakes
                            ContributingCircumstancesVehicle += "Brakes"
                        ElseIf circ = 2 Then 'ExhaustSystem
                            ContributingCircumstancesVehicle += "Exhaust System"
                        ElseIf circ = 3 Then 'BodyDoors
                            ContributingCircumstancesVehicle += "Body, Doors"
                        ElseIf circ = 4 Then 'Steering 
                            ContributingCircumstancesVehicle += "Steering"
                        ElseIf circ = 5 Then ' PowerTrain=5 
                            ContributingCircumstancesVehicle += "Power Train"
                        ElseIf circ = 6 Then 'Suspension 
                            ContributingCircumstancesVehicle += "Suspension"
                        ElseIf circ = 7 Then 'Tires 
                            ContributingCircumstancesVehicle += "Tires"
                        ElseIf circ = 8 Then 'Wheels 
                            ContributingCircumstancesVehicle += "Wheels"
                        ElseIf circ = 9 Then 'Lights (head, signal, tail)
                            ContributingCircumstancesVehicle += "Lights (head, signal, tail)"
                        ElseIf circ = 10 Then ' Windows / Windshield
                            ContributingCircumstancesVehicle += "Windows/Windshield"
                        ElseIf circ = 11 Then 'Mirrors
                            ContributingCircumstancesVehicle += "Mirrors"
                        ElseIf circ = 12 Then ' Wipers
                            ContributingCircumstancesVehicle += "Wipers"
                        ElseIf circ = 13 Then ' New 13. Truck Coupling/Trailer Hitch/Safety Chains
                            ContributingCircumstancesVehicle += "Truck Coupling/Trailer Hitch/Safety Chains"
                        ElseIf circ = 14 Then ' New 14. Pothole / Cracked / Failing Pavement
                            ContributingCircumstancesVehicle += "Pothole/Cracked/Failing Pavement"
                        ElseIf circ = 15 Then ' New  15. Debris in Roadway (sand, glass, etc.)
                            ContributingCircumstancesVehicle += "Debris in Roadway (sand, glass, etc.)"
                        ElseIf circ = 88 Then 'NotApplicable
                            ContributingCircumstancesVehicle += "Not Applicable"
                        ElseIf circ = 97 Then 'Other
                            ContributingCircumstancesVehicle += "Other"
                        ElseIf circ = 99 Then 'UnknownOrMissing
                            ContributingCircumstancesVehicle += "Unknown"
                        End If
                    End If
                End If
            Next

        End If

        ' Every event in the sequence is listed here, not just the first two that PostVehicle
        ' maps. For example, 22 then 40 gives "Motor Vehicle In Operation, Tree (standing)". A
        ' code outside the list adds a separator with no label.
        Dim SequenceOfEvents As String = String.Empty
        If vehicle.SequenceOfEvents IsNot Nothing AndAlso vehicle.SequenceOfEvents.Length > 0 Then
            For Each [event] As Object In vehicle.SequenceOfEvents
                If [event] IsNot Nothing And TypeOf [event] Is typeVehicleEvent Then
                    Dim vehicleEvent = CType([event], typeVehicleEvent)
                    If SequenceOfEvents.Length > 0 Then
                        SequenceOfEvents += ", "
                    End If

                    If vehicleEvent = 1 Then 'NotUsed
                        SequenceOfEvents += "Overturn/Rollover"
                    ElseIf vehicleEvent = 2 Then 'Fire
                        SequenceOfEvents += "Fire / Explosion"
                    ElseIf vehicleEvent = 3 Then 'NotUsed
                        SequenceOfEvents += "Immersion, Full or Partial"
                    ElseIf vehicleEvent = 4 Then 'NotUsed
                        SequenceOfEvents += "Jackknife"
                    ElseIf vehicleEvent = 5 Then 'NotUsed
                        SequenceOfEvents += "Cargo/Equipment Loss or Shift"
                    ElseIf vehicleEvent = 6 Then 'NotUsed
                        SequenceOfEvents += "Equipment Failure (blown tire, brake failure, etc.)"
                    ElseIf vehicleEvent = 7 Then 'NotUsed
                        SequenceOfEvents += "Separation of Units"
                    ElseIf vehicleEvent = 8 Then 'NotUsed
                        SequenceOfEvents += "Ran Off Roadway Right"
                    ElseIf vehicleEvent = 9 Then 'NotUsed
                        SequenceOfEvents += "Ran Off Roadway Left"
                    ElseIf vehicleEvent = 10 Then 'MedianCrossMedian
                        SequenceOfEvents += "Cross Median"
                    ElseIf vehicleEvent = 11 Then 'NotUsed
                        SequenceOfEvents += "Cross Centerline"
                    ElseIf vehicleEvent = 12 Then 'NotUsed
                        SequenceOfEvents += "Downhill Runaway"
                    ElseIf vehicleEvent = 13 Then 'NotUsed
                        SequenceOfEvents += "Fell/Jumped From Vehicle"
                    ElseIf vehicleEvent = 14 Then 'NotUsed
                        SequenceOfEvents += "Reentering Roadway"
                    ElseIf vehicleEvent = 15 Then 'NotUsed
                        SequenceOfEvents += "Thrown or Falling Object"
                    ElseIf vehicleEvent = 16 Then 'NotUsed
                        SequenceOfEvents += "Other Non-Collision"
                    ElseIf vehicleEvent = 17 Then 'Pedestrian
                        SequenceOfEvents += "Pedestrian"
                    ElseIf vehicleEvent = 18 Then 'PedalCycle
                        SequenceOfEvents += "Pedalcycle"
                    ElseIf vehicleEvent = 19 Then 'Other Non-motorist
                        SequenceOfEvents += "Other Non-motorist"
                    ElseIf vehicleEvent = 20 Then 'RailwayVehicleTrainEngine
                        SequenceOfEvents += "Railway Vehicle (train, engine)"
                    ElseIf vehicleEvent = 21 Then 'AnimalLive
                        SequenceOfEvents += "Animal (live)"
                    ElseIf vehicleEvent = 22 Then 'MotorVehicleInOperation
                        SequenceOfEvents += "Motor Vehicle In Operation"
                    ElseIf vehicleEvent = 23 Then 'Parked Motor Vehicle
                        SequenceOfEvents += "Parked Vehicle"
                    ElseIf vehicleEvent = 24 Then 'Struck By Falling, Shifting Cargo or Ant
                        SequenceOfEvents += "Struck By Falling, Shifting Cargo or Anything Set in Motion By Motor Vehicle"
                    ElseIf vehicleEvent = 25 Then 'Work Zone/Maintenance Equipment
                        SequenceOfEvents += "Work Zone/Maintenance Equipment"
                    ElseIf vehicleEvent = 26 Then 'OtherNonFixedObject
                        SequenceOfEvents += "Other Non-Fixed Object"
                    ElseIf vehicleEvent = 27 Then 'ImpactAttenuatorCrashCushion
                        SequenceOfEvents += "Impact Attenuator/Crash Cushion"
                    ElseIf vehicleEvent = 28 Then 'BridgeOverheadStructure
                        SequenceOfEvents += "Bridge Overhead Structure"
                    ElseIf vehicleEvent = 29 Then 'BridgePierOrSupport
                        SequenceOfEvents += "Bridge Pier or Support"
                    ElseIf vehicleEvent = 30 Then 'BridgeRail
                        SequenceOfEvents += "Bridge Rail"
                    ElseIf vehicleEvent = 31 Then 'CableBarrier
                        SequenceOfEvents += "Cable Barrier"
                    ElseIf vehicleEvent = 32 Then 'Culvert
                        SequenceOfEvents += "Culvert"
                    ElseIf vehicleEvent = 33 Then 'Curb
                        SequenceOfEvents += "Curb"
                    ElseIf vehicleEvent = 34 Then 'Ditch
                        SequenceOfEvents += "Ditch"
                    ElseIf vehicleEvent = 35 Then 'Embankment
                        SequenceOfEvents += "Embankment"
                    ElseIf vehicleEvent = 36 Then 'GuardrailFace
                        SequenceOfEvents += "Guardrail Face"
                    ElseIf vehicleEvent = 37 Then 'GuardrailEnd
                        SequenceOfEvents += "Guardrail End"
                    ElseIf vehicleEvent = 38 Then 'ConcreteTrafficBarrier
                        SequenceOfEvents += "Concrete Traffic Barrier"
                    ElseIf vehicleEvent = 39 Then 'OtherTrafficBarrier
                        SequenceOfEvents += "Other Traffic Barrier"
                    ElseIf vehicleEvent = 40 Then 'TreeStanding
                        SequenceOfEvents += "Tree (standing)"
                    ElseIf vehicleEvent = 41 Then 'UtilityPole
                        SequenceOfEvents += "Utility Pole"
                    ElseIf vehicleEvent = 42 Then ' TrafficSignSupport
                        SequenceOfEvents += "Traffic Sign Support"
                    ElseIf vehicleEvent = 43 Then 'TrafficSignalSupport
                        SequenceOfEvents += "Traffic Signal Support"
                    ElseIf vehicleEvent = 44 Then 'OtherPostPoleOrSupport
                        SequenceOfEvents += "Other Post, Pole, or Support"
                    ElseIf vehicleEvent = 45 Then 'Fence
                        SequenceOfEvents += "Fence"
                    ElseIf vehicleEvent = 46 Then 'Mailbox
                        SequenceOfEvents += "Mailbox"
                    ElseIf vehicleEvent = 47 Then 'Other Fixed Object
                        SequenceOfEvents += "Other Fixed Object (wall, building, tunnel, etc.)"
                    ElseIf vehicleEvent = 48 Then 'Light Support
                        SequenceOfEvents += "Light Support"
                    ElseIf vehicleEvent = 88 Then 'Not Applicable
                        SequenceOfEvents += "Not Applicable"
                    ElseIf vehicleEvent = 99 Then 'Unknown
                        SequenceOfEvents += "Unknown"
                    End If
                End If
            Next

        End If

        ' Three element rows are sent for every vehicle, even when each text is empty.
        PostMMUCCCrashElement(iDOTCaseNumber, Nothing, vehicleID, "V18. Vehicle Action", VehicleAction)
        PostMMUCCCrashElement(iDOTCaseNumber, Nothing, vehicleID, "V25. Contributing Circumstances Vehicle", ContributingCircumstancesVehicle)
        PostMMUCCCrashElement(iDOTCaseNumber, Nothing, vehicleID, "V20. SequenceOfEvents", SequenceOfEvents)

    End Sub

#End Region

    ''' <summary>
    ''' Writes one name/value pair to [PostMMUCCCrashElement], and every element post in the class
    ''' goes through here. XmlElement carries the caller's label, such as "C7. First Harmful Event".
    ''' Callers pass Nothing for whichever of person and vehicle does not apply.
    ''' </summary>
    Private Shared Sub PostMMUCCCrashElement(ByVal iDOTCaseNumber As Integer, ByVal personID As Nullable(Of Integer), ByVal vehicleID As Nullable(Of Integer), ByVal XmlElement As String, ByVal Value As String)
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 60
        cmd.CommandText = "[PostMMUCCCrashElement]"

        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@DOTCaseNumber", SqlDbType.Int, iDOTCaseNumber))
        ' An empty Nullable(Of Integer) boxes to Nothing, so the parameter value is Nothing rather
        ' than DBNull.
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@PersonID", SqlDbType.Int, personID))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@VehicleID", SqlDbType.Int, vehicleID))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@XmlElement", SqlDbType.VarChar, XmlElement))
        cmd.Parameters.Add(CAS1Controller.GetInputParameter("@Value", SqlDbType.VarChar, Value))

        Try
            cmd.Connection = New SqlConnection(CurrentConfiguration.CAS1ConnectionString)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' Wrapped like the other posts. The error surfaces from whichever Post method called
            ' this one, after that method's main row was already written.
            Throw New Exception("Exception in CAS1Controller.PostMMUCCCrashElement: " + ex.Message, ex)
        Finally
            If Not cmd.Connection.State = ConnectionState.Closed Then
                cmd.Connection.Close()
            End If
            cmd = Nothing
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Maps a source event code to the target struck-object code; with no declared return type it
    ''' returns Object. Grouped codes collapse: 15, 24, 26, 39, 44, 46 and 47 give 29; 16 to 20, 22
    ''' and 23 give 0; 29 and 30 give 3; 36 and 37 give 18. Code 21 alone consults the crash, giving
    ''' 9 when the first harmful event is 40 and 1 otherwise. Every code not listed, including 1 to
    ''' 14, gives 0.
    ''' </summary>
    Private Shared Function GetObjectStruck(ByVal val As Integer, ByVal firstHarmfulEvent As CrashValidator.typeCaseSummaryCrashSummaryFirstHarmfulEvent)
        ' Input and output share one variable. With ElseIf only one branch runs, so a 29 produced
        ' by the first branch is not mapped again by the later test for 29.
        Dim objectStruck As Integer = val
        If objectStruck = 15 Or objectStruck = 24 Or objectStruck = 26 Or objectStruck = 44 Or objectStruck = 46 Or objectStruck = 47 Then
            objectStruck = 29
        ElseIf objectStruck = 16 Or objectStruck = 17 Or objectStruck = 18 Or objectStruck = 19 Or objectStruck = 20 Or objectStruck = 22 Or objectStruck = 23 Then
            objectStruck = 0
        ElseIf objectStruck = 21 Then
            If firstHarmfulEvent = 40 Then
                objectStruck = 9
            Else
                objectStruck = 1
            End If
        ElseIf objectStruck = 29 Or objectStruck = 30 Then
            objectStruck = 3
        ElseIf objectStruck = 25 Then
            objectStruck = 6
        ElseIf objectStruck = 27 Then
            objectStruck = 16
        ElseIf objectStruck = 28 Then
            objectStruck = 24
        ElseIf objectStruck = 31 Then
            objectStruck = 28
        ElseIf objectStruck = 32 Then
            objectStruck = 7
        ElseIf objectStruck = 33 Then
            objectStruck = 8
        ElseIf objectStruck = 34 Then
            objectStruck = 10
        ElseIf objectStruck = 35 Then
            objectStruck = 2
        ElseIf objectStruck = 36 Or objectStruck = 37 Then
            objectStruck = 18
        ElseIf objectStruck = 38 Then
            objectStruck = 17
        ElseIf objectStruck = 39 Then
            objectStruck = 29
        ElseIf objectStruck = 40 Then
            objectStruck = 23
        ElseIf objectStruck = 41 Then
            objectStruck = 25
        ElseIf objectStruck = 42 Then
            objectStruck = 14
        ElseIf objectStruck = 43 Then
            objectStruck = 21
        ElseIf objectStruck = 45 Then
            objectStruck = 11
        ElseIf objectStruck = 48 Then
            objectStruck = 15
        Else
            objectStruck = 0
        End If
        Return objectStruck
    End Function

    ''' <summary>
    ''' Joins condition codes into labels with ", ", skipping unset entries, so 1 and 5 give
    ''' "Apparently Normal, Asleep or Fatigued". A null array, or one with no set entries, gives an
    ''' empty string. A set code outside the list adds a separator with no label.
    ''' </summary>
    Private Shared Function GetConditionOfPerson(ByVal conditionCodeArray As Nullable(Of CrashValidator.typePersonConditionCode)()) As Object
        Dim ConditionCode As String = String.Empty
        If conditionCodeArray IsNot Nothing Then
            For index = LBound(conditionCodeArray) To UBound(conditionCodeArray)
                If conditionCodeArray(index).HasValue Then
                    Dim conditionCodeType As CrashValidator.typePersonConditionCode = conditionCodeArray(index).Value
                    If ConditionCode.Length > 0 Then
                        ConditionCode += ", "
                    End If

                    If conditionCodeType = 1 Then 'AppearNomal
                        ConditionCode += "Apparently Normal"
                    ElseIf conditionCodeType = 2 Then 'PhysicallyImpaired
                        ConditionCode += "Physically Impaired"
                    ElseIf conditionCodeType = 3 Then 'Emotional
                        ConditionCode += "Emotional (depressed, angry, disturbed, etc.)"
                    ElseIf conditionCodeType = 4 Then 'Ill Fainted
                        ConditionCode += "Ill (sick), Fainted"
                    ElseIf conditionCodeType = 5 Then 'AsleepOrFatigued
                        ConditionCode += "Asleep or Fatigued"
                    ElseIf conditionCodeType = 6 Then 'underTheInfluenceOfMedicationsDrugsAlcohol
                        ConditionCode += "Under the Influence of Medications/Drugs/Alcohol"
                    ElseIf conditionCodeType = 97 Then 'Other
                        ConditionCode += "Other"
                    ElseIf conditionCodeType = 99 Then 'Unknown
                        ConditionCode += "Unknown"
                    End If
                End If
            Next
        End If
        Return ConditionCode
    End Function

    ''' <summary>
    ''' Builds an input SqlParameter with the given type and the value exactly as passed. No
    ''' conversion or null handling happens here, so each caller chooses between DBNull, Nothing or
    ''' a real value.
    ''' </summary>
    Public Shared Function GetInputParameter(ByVal parameterName As String, ByVal dbType As SqlDbType, ByVal value As Object) As SqlClient.SqlParameter
        Dim prm As New SqlClient.SqlParameter(parameterName, dbType)
        prm.Direction = ParameterDirection.Input
        ' The value is stored as given and converted to dbType only when the command runs. A bad
        ' value, such as non-numeric text in an Int parameter, therefore fails at ExecuteNonQuery
        ' and is wrapped by the calling method.
        prm.Value = value
        Return prm
    End Function

End Class
