Public Class Utilities

    Public Shared Function IsFatalCrash(ByRef c As CrashesCrash) As Boolean
        Dim ret As Boolean = False
        ' CaseSummary and its CrashSummary must be set, because they are read without a null
        ' check.
        If (c.CaseSummary.CrashSummary.CrashSeverity = typeCaseSummaryCrashSummaryCrashSeverity.K) Then
            ret = True
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Returns True only when a qualifying commercial vehicle is present and either a person is
    ''' killed or transported with an A/B/C injury, or any vehicle was towed or disabled. Example: a
    ''' bus (body type 10) with no injuries and one vehicle towed gives True.
    ''' </summary>
    Public Shared Function IsQualifyingCommercialVehicleCrash(ByRef c As CrashesCrash) As Boolean
        'A Qualifying Commercial Crash is when a fatality or injury (including no injury) occurs, or a vehicle is towed due to 
        'disabling damage and _a commercial vehicle (large trucks and buses) is involved as defined in C.R.S. 42-4-2001 (2) 
        'and (3) _and requires a CDOT reporting number OR a large placarded vehicle that requires a DOT reporting number.
        Dim ret As Boolean = False
        Dim vehicleList As New List(Of typeMotorVehicle)

        ' Both arrays feed one list, so the vehicle checks see motor and commercial vehicles
        ' alike. A missing array just adds nothing.
        If Not c.MotorVehicle Is Nothing Then vehicleList.AddRange(c.MotorVehicle)
        If Not c.CommercialVehicle Is Nothing Then vehicleList.AddRange(c.CommercialVehicle)

        'First, there must be a commercial vehicle as described above in the crash.

        If CommercialVehicleInCrash(c, vehicleList) Then
            'There must be an injury or fatality.
            Dim hasFatality As Boolean = False
            Dim hasTow As Boolean = False
            Dim personList As New List(Of typePerson)

            If Not c.Driver Is Nothing Then
                For Each d As typeMotorist In c.Driver
                    If Not d Is Nothing Then
                        If Not d.MotoristPersonalInformation Is Nothing Then
                            If Not String.IsNullOrEmpty(d.MotoristPersonalInformation.PersonID) Then
                                ' CInt throws InvalidCastException on a PersonID that is not
                                ' numeric, so every non-empty ID must parse as an integer. Persons
                                ' whose ID equals 88 are left out of the injury check. The same
                                ' filter is repeated for passengers, bus passengers and
                                ' nonmotorists.
                                If CInt(d.MotoristPersonalInformation.PersonID) <> 88 Then
                                    personList.Add(d.MotoristPersonalInformation)
                                End If
                            End If

                        End If
                    End If
                Next
            End If

            If Not c.Passenger Is Nothing Then
                For Each p As typeMotorist In c.Passenger
                    If Not p Is Nothing Then
                        If Not p.MotoristPersonalInformation Is Nothing Then
                            If Not String.IsNullOrEmpty(p.MotoristPersonalInformation.PersonID) Then
                                If CInt(p.MotoristPersonalInformation.PersonID) <> 88 Then
                                    personList.Add(p.MotoristPersonalInformation)
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            If Not c.BusPassenger Is Nothing Then
                For Each b As typeMotorist In c.BusPassenger
                    If Not b Is Nothing Then
                        If Not b.MotoristPersonalInformation Is Nothing Then
                            If Not String.IsNullOrEmpty(b.MotoristPersonalInformation.PersonID) Then
                                If CInt(b.MotoristPersonalInformation.PersonID) <> 88 Then
                                    personList.Add(b.MotoristPersonalInformation)
                                End If
                            End If

                        End If
                    End If
                Next
            End If

            If Not c.Nonmotorist Is Nothing Then
                For Each n As typeNonmotorist In c.Nonmotorist
                    If Not n Is Nothing Then
                        If Not n.NonmotoristPersonalInformation Is Nothing Then
                            If Not String.IsNullOrEmpty(n.NonmotoristPersonalInformation.PersonID) Then
                                If CInt(n.NonmotoristPersonalInformation.PersonID) <> 88 Then
                                    personList.Add(n.NonmotoristPersonalInformation)
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' The loop stops at the first qualifying person, because one is enough.
            For Each p As typePerson In personList

                If Not p Is Nothing Then
                    ' Persons with no InjuryStatus, or a status other than K, A, B or C, never
                    ' make the crash qualify.
                    If p.InjuryStatus.HasValue Then
                        If p.InjuryStatus = typePersonInjuryStatus.K Then
                            'fatality
                            hasFatality = True
                            Exit For
                        End If

                        If p.InjuryStatus = typePersonInjuryStatus.A OrElse p.InjuryStatus = typePersonInjuryStatus.B OrElse p.InjuryStatus = typePersonInjuryStatus.C Then
                            If Not p.TransportedToFirstMedicalFacilityBy Is Nothing AndAlso p.TransportedToFirstMedicalFacilityBy.TransportSource.HasValue Then
                                If p.TransportedToFirstMedicalFacilityBy.TransportSource = typePersonTransportedToFirstMedicalFacilityByTransportSource.Item2 OrElse p.TransportedToFirstMedicalFacilityBy.TransportSource = typePersonTransportedToFirstMedicalFacilityByTransportSource.Item3 OrElse p.TransportedToFirstMedicalFacilityBy.TransportSource = typePersonTransportedToFirstMedicalFacilityByTransportSource.Item4 _
                                    OrElse p.TransportedToFirstMedicalFacilityBy.TransportSource = typePersonTransportedToFirstMedicalFacilityByTransportSource.Other Then
                                    ' Despite its name, hasFatality is also set for an A, B or C
                                    ' injured person who was transported by one of these four
                                    ' sources. Any other source, or no source, does not count.
                                    hasFatality = True
                                    Exit For
                                End If
                            End If
                        End If

                    End If

                End If
            Next

            'In addition, a person (other than the driver) must go to the hospital (i.e. transported to first medical facility by is not 
            'Not Transported). Exclude No Injury (97).  This seems unclear based on testing but correct and consistent with the rule and 
            'intent of making sure all qualifying injuries are catured.  This interpretation seems right because including No Injury would 
            'technically result in all crashes with Commercial vehicles to be reported in FARS.

            For Each v As typeMotorVehicle In vehicleList
                'A towed vehicle.
                If Not v Is Nothing Then
                    If Not v.VehicleInformation Is Nothing Then
                        ' Any vehicle in the crash counts here, not just the commercial one. A
                        ' Towed value with no entry falls through to the damage check.
                        If v.VehicleInformation.Towed.HasValue AndAlso v.VehicleInformation.Towed = typeVehicleTowed.TowedDueToDisablingDamage Then
                            hasTow = True
                            Exit For
                        Else
                            If Not v.VehicleInformation.VehicleDamage Is Nothing Then
                                If v.VehicleInformation.VehicleDamage.ExtentOfVehicleDamage.HasValue AndAlso v.VehicleInformation.VehicleDamage.ExtentOfVehicleDamage = typeVehicleVehicleDamageExtentOfVehicleDamage.Item4 Then
                                    'disabling damage
                                    hasTow = True
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' Either condition is enough; both flags stay False when no commercial vehicle was
            ' found.
            ret = hasFatality OrElse hasTow

        End If

        Return ret
    End Function

    Public Shared Function CommercialVehicleInCrash(ByRef c As CrashesCrash, ByRef motorVehicleList As List(Of typeMotorVehicle)) As Boolean
        Dim ret As Boolean = False

        'A large vehicle with HAZMAT placard
        'or
        'a large truck or bus (which is not HAZMAT placarded) defined as   GVWR > 10,000 lbs or body type 7 to 10 + 18.
        For Each mv As typeMotorVehicle In motorVehicleList
            If Not mv Is Nothing Then
                ' A single vehicle meeting any one of the placard, weight or body-type rules is
                ' enough. The checks are independent, so their order does not change the result.
                If (Not mv.HazardousMaterials Is Nothing AndAlso mv.HazardousMaterials.HazardousMaterialsPlacardDisplay.HasValue AndAlso mv.HazardousMaterials.HazardousMaterialsPlacardDisplay = typeMotorVehicleHazardousMaterialsHazardousMaterialsPlacardDisplay.Yes) Then
                    ret = True
                    Exit For
                End If
                ' Only GVWR codes 2 and 3 qualify. Other codes can still qualify the vehicle
                ' through its body type.
                If mv.GrossVehicleWeightRating.HasValue AndAlso (mv.GrossVehicleWeightRating = 2 OrElse mv.GrossVehicleWeightRating = 3) Then
                    ret = True
                    Exit For
                End If
                If mv.VehicleBodyType.HasValue AndAlso (mv.VehicleBodyType = 7 OrElse mv.VehicleBodyType = 8 OrElse mv.VehicleBodyType = 9 OrElse mv.VehicleBodyType = 10 OrElse mv.VehicleBodyType = 18) Then
                    ret = True
                    Exit For
                End If
            End If
        Next

        Return ret
    End Function

End Class
