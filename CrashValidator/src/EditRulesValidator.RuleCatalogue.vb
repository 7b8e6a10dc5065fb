' Builds the full catalogue of crash-report edit rules as a keyed Visual Basic Collection and
' returns it to the caller. AcquireValidationRules creates one ValidationRule per rule and fills
' it through an object initializer with a sequential RuleID, a SourceRuleID code, title, summary,
' detail text, a RuleTypes value and an Enabled flag. It then adds the rule under its SourceRuleID
' key. No state is kept between calls: each call builds new objects and a new collection of 145
' rules, in RuleID order. Nothing here evaluates a crash record, and disabled rules are added
' exactly like enabled ones.
Imports System.IO

Partial Public Class EditRulesValidator

#Region "Rule Acquisition"

    ''' <summary>
    ''' Returns a Collection of ValidationRule objects, each stored under its SourceRuleID. A caller
    ''' can fetch a rule by code, as Item("A4"), or by 1-based position, as Item(4), or walk them
    ''' all with For Each in the order they were added. RuleID runs from 1 to 145 with no gaps, in
    ''' add order, so position and RuleID always coincide: item 72 is the rule keyed A49. Inserting
    ''' a rule anywhere but at the end breaks that match unless every later RuleID is renumbered.
    ''' </summary>
    Public Function AcquireValidationRules() As Collection
        ' Microsoft.VisualBasic.Collection compares string keys without regard to case, so "a1"
        ' and "A1" name the same entry. Add raises an ArgumentException when a key is already
        ' present, which ends this method before it returns anything. Every SourceRuleID added
        ' below must therefore differ from all the others, ignoring case.
        Dim ValidationRules As New Collection
        ' One variable is reused for every rule. Once Add has stored an object, pointing the
        ' variable at the next New instance leaves the stored rule unchanged, so each entry keeps
        ' exactly the values set in its own initializer.
        Dim ValidationRule As ValidationRule

        ' Rule 1, key A1, Acceptance. The requirement depends on a crash-level value: only when
        ' Trafficway Class C2 is 01 does the text demand a Trafficway Description V14 for every
        ' vehicle. A crash whose C2 is anything else places no demand on V14 under this rule.
        ' Title and summary hold the same sentence.
        ValidationRule = New ValidationRule With
                             {.RuleID = 1,
                              .SourceRuleID = "A1",
                              .RuleTitle = "Trafficway description is required for all vehicles when a crash occurs on a trafficway",
                              .RuleSummary = "Trafficway description is required for all vehicles when a crash occurs on a trafficway",
                              .RuleDetails = "If Trafficway Class (C2) = 01 (Trafficway, On Road) then Trafficway Description (V14) is a required field.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Stored under key A1. As the first item added it is also Item(1), which matches its
        ' RuleID of 1.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 2, key A2. Pairs a crash-level value with a search across persons: First Harmful
        ' Event C7 = 09 needs at least one person whose Non-Motorist Person Type P4 is 03. For
        ' example, a crash with C7 = 09 and three vehicle occupants but no person with P4 = 03 is
        ' the combination this text describes as unacceptable.
        ValidationRule = New ValidationRule With
                             {.RuleID = 2,
                              .SourceRuleID = "A2",
                              .RuleTitle = "If First Harmful Event is a collision with a pedestrian then at least one involved person must be a pedestrian",
                              .RuleSummary = "If First Harmful Event is a collision with a pedestrian then at least one involved person must be a pedestrian",
                              .RuleDetails = "If First Harmful Event (C7) = 09 (Pedestrian) then at least one involved person must have Non-Motorist Person Type (P4) = 03 (Pedestrian).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Each Add appends to the end, so the order of these blocks is the order For Each returns
        ' and the order of positional indexes.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 3, key A3, the non-motorist counterpart of A2, triggered by C7 = 11. The accepted
        ' P4 values listed are 04, 8 and 9, so a crash whose only non-motorist has P4 = 03 does
        ' not meet this rule even though it meets A2. The detail string is three literals joined
        ' with &, stored as one string.
        ValidationRule = New ValidationRule With
                             {.RuleID = 3,
                              .SourceRuleID = "A3",
                              .RuleTitle = "If First Harmful Event is a collision with a non-motorist then at least one involved person must be a non-motorist",
                              .RuleSummary = "If First Harmful Event is a collision with a non-motorist then at least one involved person must be a non-motorist",
                              .RuleDetails = "If First Harmful Event (C7) = 11 (Other Non-motorist) then at least one involved person must have Non-Motorist Person Type (P4) = " &
                                             "04 (Other Pedestrian (wheelchair, person in a building, skater, pedestrian conveyance)), 8 (Occupant of a Non-Motor Vehicle Transportation Device), " &
                                             "or 9 (Unknown type of Non-Motorist).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Key A3. Keys are plain strings, so the letter prefix and number carry no meaning to the
        ' Collection beyond identity.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 4, key A4. Here RuleSummary is worded differently from RuleTitle, so a display that
        ' picks one field over the other shows different text. The detail makes Manner of Impact
        ' C9 required whenever C7 = 14. A5 states the opposite direction of the same relationship.
        ValidationRule = New ValidationRule With
                             {.RuleID = 4,
                              .SourceRuleID = "A4",
                              .RuleTitle = "Manner of Impact is required when there is a collision with a motor vehicle",
                              .RuleSummary = "The Manner of Impact field is required for collisions with motor vehicles",
                              .RuleDetails = "If First Harmful Event (C7) = 14 (Motor Vehicle in Operation) then Manner of Impact (C9) is a required field.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 5, key A5, the converse of A4: any value in C9 demands C7 = 14. It is created with
        ' Enabled = False but still goes into the collection, so a consumer that walks the items
        ' receives it and has to read Enabled itself to tell it apart from the active rules.
        ValidationRule = New ValidationRule With
                             {.RuleID = 5,
                              .SourceRuleID = "A5",
                              .RuleTitle = "The Manner of Impact is used only when the First Harmful Event indicates a collision with a motor vehicle",
                              .RuleSummary = "The Manner of Impact is used only when the First Harmful Event indicates a collision with a motor vehicle",
                              .RuleDetails = "If Manner of Impact (C9) contains a value, then First Harmful Event (C7) must = 14 (Motor Vehicle in Operation).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ' A disabled rule goes in through the same Add call as an enabled one. The collection
        ' itself has no notion of Enabled and counts both kinds.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 6, key A6. Links C7 = 15 to Motor Vehicle Action V18 = 12 on the struck vehicle.
        ' RuleTitle ends with a period that RuleSummary lacks, so code comparing the two strings
        ' for equality finds them different.
        ValidationRule = New ValidationRule With
                             {.RuleID = 6,
                              .SourceRuleID = "A6",
                              .RuleTitle = "At least one vehicle must be parked for a collision with a parked motor vehicle.",
                              .RuleSummary = "At least one vehicle must be parked for a collision with a parked motor vehicle",
                              .RuleDetails = "If First Harmful Event (C7) = 15 (Parked Motor Vehicle) then Motor Vehicle Action (V18) for the struck vehicle must = 12 (Parked).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 7, key A7, disabled. Its title, summary and detail text are the same as those of
        ' W28 (RuleID 99), which is typed Warning and enabled. The two coexist because their keys
        ' differ, and only SourceRuleID, RuleID, RuleType and Enabled set them apart.
        ValidationRule = New ValidationRule With
                             {.RuleID = 7,
                              .SourceRuleID = "A7",
                              .RuleTitle = "If the First Harmful Event indicates a crash related to a work zone then values are required for all work zone related fields",
                              .RuleSummary = "If the First Harmful Event indicates a crash related to a work zone then values are required for all work zone related fields",
                              .RuleDetails = "If First Harmful Event (C7) = 17 (Work Zone/Maintenance Equipment) then Work Zone (C19) must = 2 (Yes) and " &
                                             "Work Zone Location (C19), Work Zone Type (C19), Workers Present (C19) and Enforcement Present (C19) are required fields.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 8, key A8. Lists twelve Crash Specific Location values for C16 (1, and 4 through
        ' 14), each of which forces Type of Intersection C17 = 1. For example, C16 = 6 with C17 =
        ' 3 is a combination the text forbids. A9 to A11 cover the neighbouring cases of the same
        ' two fields.
        ValidationRule = New ValidationRule With
                             {.RuleID = 8,
                              .SourceRuleID = "A8",
                              .RuleTitle = "Certain crash-specific locations must not be at an intersection",
                              .RuleSummary = "Certain Crash-specific Locations must not be at an Intersection",
                              .RuleDetails = "If Crash Specific Location (C16) any of the following: " &
                                             "1 (Non-Junction); " &
                                             "4 (Entrance / Exit Ramp); " &
                                             "5 (Entrance / Exit Ramp-Related);" &
                                             "6 (Railway Grade Crossing); " &
                                             "7 (Crossover-Related); " &
                                             "8 (Driveway Access); " &
                                             "9 (Driveway Access-Related); " &
                                             "10 (Shared-Use Path or Trail);" &
                                             "11 (Through Roadway); " &
                                             "12 (Acceleration / Deceleration Lane); " &
                                             "13 (On A Bridge); or " &
                                             "14 (HOV Lane) then Type of Intersection (C17) must = 1 (Not an Intersection).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 9, key A9, read from the C17 side. When C17 = 1, the location C16 may not be 2 or
        ' 3. A record with C16 = 2 and C17 = 1 is named by this rule, but not by A8, whose list
        ' leaves out 2 and 3.
        ValidationRule = New ValidationRule With
                             {.RuleID = 9,
                              .SourceRuleID = "A9",
                              .RuleTitle = "When not at an intersection the crash-specific locations must not be at an intersection",
                              .RuleSummary = "When not at an intersection the crash-specific locations must not be at an intersection",
                              .RuleDetails = "If Type of Intersection (C17) = 1 (Not an Intersection) then Crash Specific Location (C16) must not = 2 (Intersection), or  3 (Intersection-Related).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 10, key A10. When C16 is 2 or 3, C17 must be one of 2 through 8. The detail string
        ' mixes explicit & _ continuations with implicit ones after &. Both forms join the
        ' literals into the same single value.
        ValidationRule = New ValidationRule With
                             {.RuleID = 10,
                              .SourceRuleID = "A10",
                              .RuleTitle = "Crashes located at intersections must indicate a valid Type of Intersection",
                              .RuleSummary = "Crashes located at intersections must indicate a valid Type of Intersection",
                              .RuleDetails = "If Crash Specific Location (C16) = 2 (Intersection) or 3 (Intersection-Related) then Type of Intersection (C17) must " & _
                                             "equal one of the following: 2 (Four-Way Intersection); " &
                                             "3 (T-Intersection); " &
                                             "4 (Y-Intersection);" & _
                                             "5 (L-Intersection); " &
                                             "6 (Traffic Circle); " &
                                             "7 (Roundabout); or " &
                                             "8 (Five-Point, or More).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Key A10. Because keys are strings, "A10" and "A1" are separate entries; no prefix
        ' matching takes place.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 11, key A11, the converse of A10: a C17 from 2 to 8 requires C16 of 2 or 3. For
        ' example, C17 = 7 with C16 = 11 is excluded here. A8 also excludes it, because C16 = 11
        ' requires C17 = 1.
        ValidationRule = New ValidationRule With
                             {.RuleID = 11,
                              .SourceRuleID = "A11",
                              .RuleTitle = "Crashes with a Type of Intersection indicating an intersection must be located at an intersection",
                              .RuleSummary = "Crashes with a Type of Intersection indicating an intersection must be located at an intersection",
                              .RuleDetails = "If Type of Intersection (C17) equals any of the following values: " &
                                             "2 (Four-Way Intersection); " &
                                             "3 (T-Intersection); " &
                                             "4 (Y-Intersection); " &
                                             "5 (L-Intersection); " &
                                             "6 (Traffic Circle); " &
                                             "7 (Roundabout); or " &
                                             "8 (Five-Point, or More) " &
                                             "Then the Crash Specific Location (C16) must = 2 (Intersection) or 3 (Intersection Related)",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 12, key A12. Any one of three vehicle-level conditions satisfies it, searched
        ' across all involved vehicles: Body Type V8 = 7, Special Vehicle Function V10 = 3, or Bus
        ' Use V22 = 2. A crash with C18 = 2 whose only matching vehicle has V22 = 2 and some other
        ' body type still meets the text.
        ValidationRule = New ValidationRule With
                             {.RuleID = 12,
                              .SourceRuleID = "A12",
                              .RuleTitle = "For school bus related crashes, at least one motor vehicle should be a school bus",
                              .RuleSummary = "For school bus related crashes, at least one motor vehicle should be a school bus",
                              .RuleDetails = "If School Bus Related (C18) = 2 (Yes, School Bus Directly Involved) then Body Type (V8) must = 7 (School Bus); Special Vehicle Function (V10) must = 3 (Vehicle Used as School Bus); or Bus Use (V22) must = 2 (School); for at least one involved vehicle.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 13, key A13. The crash-to-person direction for fatal severity: severity Fatal needs
        ' at least one person with Injury Status P5 = K. A31 states the person-to-crash direction
        ' of the same pairing.
        ValidationRule = New ValidationRule With
                             {.RuleID = 13,
                              .SourceRuleID = "A13",
                              .RuleTitle = "Crashes with a Crash Severity indicating Fatal must have at least one person suffering a fatal injury",
                              .RuleSummary = "Crashes with a Crash Severity indicating Fatal must have at least one person suffering a fatal injury",
                              .RuleDetails = "If Crash Severity (DOT5) = ‘Fatal’ then at least one involved person must have Injury Status (P5) = ‘K’ (Fatal Injury).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Key A13. Item(13) returns this same object, since thirteen rules have been added at this
        ' point.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 14, key A14. The summary adds a clause about no fatalities that the title leaves
        ' out. The detail requires at least one person with P5 of A, B or C and nobody with K. For
        ' example, severity Injury with persons coded B and O meets the text, while persons coded
        ' B and K do not.
        ValidationRule = New ValidationRule With
                             {.RuleID = 14,
                              .SourceRuleID = "A14",
                              .RuleTitle = "Crashes with a Crash Severity indicating Injury must have at least one person suffering a non-fatal injury",
                              .RuleSummary = "Crashes with a Crash Severity indicating Injury must have at least one person suffering a non-fatal injury and have no fatalities",
                              .RuleDetails = "If Crash Severity (DOT5) = ‘Injury’ then at least one involved person must have Injury Status (P5) = ‘A’ (Suspected Serious Injury), ‘B’ " &
                                             "(Suspected Minor Injury), or ‘C’ (Possible Injury) and no involved person may have Injury Status (P5) = ‘K’ (Fatal Injury).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 15, key A15. The condition covers every person: each must have P5 = O. A single
        ' person with P5 = C among many uninjured persons is enough to contradict it. A33 runs the
        ' opposite direction, from all-O persons to the crash severity.
        ValidationRule = New ValidationRule With
                             {.RuleID = 15,
                              .SourceRuleID = "A15",
                              .RuleTitle = "In a crash with a Crash Severity indicating PDO, all persons involved must have no apparent injuries",
                              .RuleSummary = "In a crash with a Crash Severity indicating PDO, all persons involved must have no apparent injuries",
                              .RuleDetails = "If Crash Severity (CD1) = ‘PDO’ then Injury Status (P5) = ‘O’ (No Apparent Injury) for all persons.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 16, key A16, disabled. It reverses one branch of A12: a vehicle with V8 = 7 would
        ' demand C18 = 2, whereas A12 only reasons from C18 to the vehicles.
        ValidationRule = New ValidationRule With
                             {.RuleID = 16,
                              .SourceRuleID = "A16",
                              .RuleTitle = "If any involved vehicle is a School Bus then the crash must be School Bus Related",
                              .RuleSummary = "If any involved vehicle is a School Bus then the crash must be School Bus Related",
                              .RuleDetails = "If Body Type (V8) = 7 (School Bus) then School Bus Related (C18) must = 2 (Yes, School Bus Directly Involved).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 17, key A17, disabled. Its body type list (1 through 10, 17 and 18) is the same set
        ' W19 uses. A37's list is that set plus 13, 14 and 97. Each list is a separate literal, so
        ' a change to one leaves the others as they are.
        ValidationRule = New ValidationRule With
                             {.RuleID = 17,
                              .SourceRuleID = "A17",
                              .RuleTitle = "Certain vehicle body types must have a valid Restraint System",
                              .RuleSummary = "Certain vehicle body types must have a valid Restraint System",
                              .RuleDetails = "If Body Type (V8) equals any of the following values: " & _
                                             "1 (Passenger Car); " & _
                                             "2 ((Sport) Utility Vehicle); " & _
                                             "3 (Passenger Van); " & _
                                             "4 (Cargo Van (<10,000 lbs. GVWR)); " &
                                             "5 (Pickup); " &
                                             "6 (Motor Home); " &
                                             "7 (School Bus); " &
                                             "8 (Transit Bus); " &
                                             "9 (Motorcoach); " &
                                             "10 (Other Bus); " &
                                             "17 (Other Light Trucks (10,000 lbs. GVWR or less)), or " &
                                             "18 (Medium/Heavy Trucks (more than 10,000 lbs. GVWR)) then Restraint System (P8-1) must not = 88 (Not Applicable). ",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 18, key A18. For V8 values 11, 12, 15 and 16 it sets two requirements at once:
        ' Restraint System must be 88 and Helmet Use must be present. W21 looks at the reverse
        ' situation, restraint 88 with helmet data on a body type outside its own list.
        ValidationRule = New ValidationRule With
                             {.RuleID = 18,
                              .SourceRuleID = "A18",
                              .RuleTitle = "Certain vehicle body types require helmet information and cannot have a restraint system",
                              .RuleSummary = "Certain vehicle body types require helmet information and cannot have a restraint system",
                              .RuleDetails = "If Body Type (V8) has a value equal to any of the following: " &
                                             "11 (Motorcycle); " &
                                             "12 (Moped); " &
                                             "15 (All Terrain Vehicle (ATV)), or " &
                                             "16 (Snowmobile) then Restraint System (P8) must = 88 (Not Applicable) and Helmet Use (P8) is a required field.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 19, key A19. Covers V8 values 12 through 16. That range overlaps A18 on 12, 15 and
        ' 16, adds 13 and 14, and leaves out 11, so a motorcycle record falls outside this airbag
        ' rule.
        ValidationRule = New ValidationRule With
                             {.RuleID = 19,
                              .SourceRuleID = "A19",
                              .RuleTitle = "Certain vehicle body types do not have airbags",
                              .RuleSummary = "Certain vehicle body types do not have airbags",
                              .RuleDetails = "If Body Type (V8) has a value equal to any of the following: " &
                                             "12 (Moped); " & _
                                             "13 (Low Speed Vehicle); " &
                                             "14 (Golf Cart); " &
                                             "15 (All Terrain Vehicle (ATV)), or " &
                                             "16 (Snowmobile) then Airbag (P9) must = 88 (Not Applicable).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 20, key A20. Allows eight seating positions when V8 is 11 or 12. For example, a
        ' moped occupant coded 13 falls outside the list, while 21 and 99 are inside it.
        ValidationRule = New ValidationRule With
                             {.RuleID = 20,
                              .SourceRuleID = "A20",
                              .RuleTitle = "Motorcycles and mopeds have limited seating positions",
                              .RuleSummary = "Motorcycles and mopeds have limited seating positions",
                              .RuleDetails = "If Body Type (V8) = 11 (Motorcycle) or 12 (Moped) then Seating Position (P7) must be one of the following values: " &
                                             "11 (Front-Left); " &
                                             "12 (Front-Middle); " &
                                             "21 (Second-Left); " &
                                             "31 (Third-Left); " &
                                             "52 (Other Passenger in Unenclosed Passenger or Cargo Area); " &
                                             "54 (Trailing Unit); " &
                                             "55 (Riding on Motor Vehicle Exterior (non-trailing unit)), or " &
                                             "99 (Unknown).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 21, key A21. Lists 13 allowed positions for V8 of 17 or 18, among them 50, which
        ' A35 in turn ties back to body types 17, 18 and 97. Several entries join the code and its
        ' label with vbTab, so the stored RuleDetails contains tab characters, for example between
        ' 12 and (Front-Middle). Text matching or fixed-width display of this field sees those
        ' tabs.
        ValidationRule = New ValidationRule With
                             {.RuleID = 21,
                              .SourceRuleID = "A21",
                              .RuleTitle = "Certain trucks have limited seating positions",
                              .RuleSummary = "Certain trucks have limited seating positions",
                              .RuleDetails = "If Body Type (V8) = 17 (Other Light Trucks (10,000 lbs. GVWR or less)), or " &
                                             "18 (Medium/Heavy Trucks (more than 10,000 lbs. GVWR)) then Seating Position (P7) must have one of the following values: " &
                                             "11 (Front-Left); " &
                                             "12" & vbTab & "(Front-Middle); " &
                                             "13 (Front-Right); " &
                                             "21 (Second-Left); " &
                                             "22" & vbTab & "(Second-Middle); " &
                                             "23" & vbTab & "(Second-Right); " &
                                             "50 (Sleeper Section of Cab (Truck)); " &
                                             "51 (Other Passenger in Enclosed Passenger or Cargo Area); " &
                                             "52 (Other Passenger...); " &
                                             "53 (Other Passenger...); " &
                                             "54" & vbTab & "(Trailing Unit); " &
                                             "55" & vbTab & "(Riding on Motor Vehicle Exterior (non-trailing unit)), or " &
                                             "99 (Unknown).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 22, key A22. The seven device types 3 through 9 may not have status 88. RuleSummary
        ' spells out Not Applicable where the title says N/A. A22 to A25 together describe how
        ' Traffic Control Device type and status must agree.
        ValidationRule = New ValidationRule With
                             {.RuleID = 22,
                              .SourceRuleID = "A22",
                              .RuleTitle = "Certain Traffic Control Device Types cannot have a status of N/A",
                              .RuleSummary = "Certain Traffic Control Device Types cannot have a Traffic Control Device Status of 'Not Applicable'",
                              .RuleDetails = "If Traffic Control Device Type (V17) equals any of the following values: " &
                                             "3 (Traffic Control Signal); " &
                                             "4 (Flashing Traffic Control Signal); " &
                                             "5 (School Zone Sign/Device); " &
                                             "6 (Stop Sign); " &
                                             "7 (Yield Sign); " &
                                             "8 (Warning Sign), or " &
                                             "9 (Railway Crossing Device) then Traffic Control Device Status (V17) must not = 88 (Not Applicable).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Key A22, added at position 22, in step with RuleID.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 23, key A23. Statuses 1, 2, 3 and 99 rule out device type 1. Every status it names
        ' is therefore barred for type 1, and A24 then requires 88 for that type.
        ValidationRule = New ValidationRule With
                             {.RuleID = 23,
                              .SourceRuleID = "A23",
                              .RuleTitle = "Certain Traffic Control Device Statuses require certain Traffic Control Device Types",
                              .RuleSummary = "Certain Traffic Control Device Statuses require certain Traffic Control Device Types",
                              .RuleDetails = "If Traffic Control Device Status (V17) has any of the follow values:  " &
                                             "1 (No)" & _
                                             "; 2 (Yes)" &
                                             "; 3 (Missing)" &
                                             "; or 99 (Unknown) " &
                                             "then Traffic Control Device Type (V17) must not = 1 (No Control Device).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 24, key A24. Device type 1 forces status 88. A25 states the reverse, so between the
        ' two rules type 1 and status 88 occur only as a pair.
        ValidationRule = New ValidationRule With
                             {.RuleID = 24,
                              .SourceRuleID = "A24",
                              .RuleTitle = "A Traffic Control Device cannot have a status if it does not exist",
                              .RuleSummary = "A Traffic Control Device cannot have a status if it does not exist",
                              .RuleDetails = "If Traffic Control Device Type (V17) = 1 (No Control Device) then Traffic Control Device Status (V17) must = 88 (Not Applicable).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 25, key A25. Status 88 requires device type 1. For example, type 6 with status 88
        ' is excluded both here and by A22, which lists 6 among the types that cannot have status
        ' 88.
        ValidationRule = New ValidationRule With
                             {.RuleID = 25,
                              .SourceRuleID = "A25",
                              .RuleTitle = "If a Traffic Control Device has a Status of N/A then there cannot be a Traffic Control Device",
                              .RuleSummary = "If a Traffic Control Device has a Status of N/A then there cannot be a Traffic Control Device",
                              .RuleDetails = "If Traffic Control Device Status (V17) = 88 (Not Applicable) then Traffic Control Device Type (V11) must = 1 (No Control Device).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 26, key A26. The condition spans all vehicles: the crash is ruled out only when
        ' every vehicle has V18 of 12 or 13. Two vehicles coded 12 and 13 match that case; adding
        ' a third vehicle with any other V18 takes the crash out of it.
        ValidationRule = New ValidationRule With
                             {.RuleID = 26,
                              .SourceRuleID = "A26",
                              .RuleTitle = "All involved vehicles cannot be at rest",
                              .RuleSummary = "All involved vehicles cannot be at rest",
                              .RuleDetails = "Motor Vehicle Action (V18) must not = 12 (Parked) or 13 (Stopped in Traffic) for every vehicle involved in the crash.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 27, key A27. A per-vehicle pairing: Damaged Areas V19 = 00 with Towed V24 = 1 is
        ' excluded. A28 is its contrapositive, so both rules forbid the same combination of the
        ' same two fields, seen from either side.
        ValidationRule = New ValidationRule With
                             {.RuleID = 27,
                              .SourceRuleID = "A27",
                              .RuleTitle = "A vehicle that is not damaged cannot be towed due to disabling damage",
                              .RuleSummary = "A vehicle that is not damaged cannot be towed due to disabling damage",
                              .RuleDetails = "If Damaged Areas (V19) = 00’ (None) then Towed (V24) must not = 1 (Towed Due to Disabling Damage).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 28, key A28. It rules out the same V24 = 1 with V19 = 00 combination as A27. A
        ' record with that pairing therefore matches the failing text of both rules at once.
        ValidationRule = New ValidationRule With
                             {.RuleID = 28,
                              .SourceRuleID = "A28",
                              .RuleTitle = "If a vehicle is towed due to disabling damage then that vehicle must be damaged",
                              .RuleSummary = "If a vehicle is towed due to disabling damage then that vehicle must be damaged",
                              .RuleDetails = "If Towed (V24) = 1 (Towed Due to Disabling Damage) then Damaged Areas (V19) must not = 00’ (None).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 29, key A29. P4 values 3, 4, 5, 6 and 8 trigger it. Values 7 and 9, which A30
        ' accepts, do not. The elements named as required are P23, P24, P25 and P26.
        ValidationRule = New ValidationRule With
                             {.RuleID = 29,
                              .SourceRuleID = "A29",
                              .RuleTitle = "Certain non-motorists require values for identifying the person, their actions, safety equipment, and which vehicle struck them, if any",
                              .RuleSummary = "Certain non-motorists require values for identifying the person, their actions, safety equipment, and which vehicle struck them, if any",
                              .RuleDetails = "If Non-Motorist Person Type (P4) has a value equal to any of the following: " &
                                             "3 (Pedestrian); " &
                                             "4 (Other Pedestrian); " &
                                             "5 (Bicyclist); " &
                                             "6 (Other Cyclist); or " &
                                             "8 (Occupant of a Non-Motor Vehicle Transportation Device)" &
                                             "then the following elements must contain non-nill values: " &
                                             "Non-Motorist Action/Circumstances Prior to Crash (P23); " &
                                             "Non-Motorist Action/Circumstances at Time of Crash (P24); " &
                                             "Non-Motorist Location at Time of Crash (P25); or " &
                                             "Non-Motorist Safety Equipment (P26)",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 30, key A30. Works the other way from A29: a value in any of P22 to P27 needs a P4
        ' between 3 and 9. For example, a person with P4 = 1 and a value in P25 is the kind of
        ' record this text excludes.
        ValidationRule = New ValidationRule With
                             {.RuleID = 30,
                              .SourceRuleID = "A30",
                              .RuleTitle = "Certain property values for non-motorists require the Person Type of the non-motorist be provided",
                              .RuleSummary = "Certain property values for non-motorists require the Person Type of the non-motorist be provided",
                              .RuleDetails = "If any of the following elements contain a value: " &
                                             "Non-Motorist ID (P22), " &
                                             "Non-Motorist Action/Circumstances Prior to Crash (P23), " &
                                             "Non-Motorist Action/Circumstances at Time of Crash (P24), " &
                                             "Non-Motorist Location at Time of Crash (P25), " &
                                             "Non-Motorist Safety Equipment (P26), or " &
                                             "Vehicle Number Striking Non-Motorist (P27)" &
                                             "then Non-Motorist Person Type (P4) must contain one of the following values: " &
                                             "3 (Pedestrian); " &
                                             "4 (Other Pedestrian); " &
                                             "5 (Bicyclist); " &
                                             "6 (Other Cyclist); " &
                                             "7 (Occupant of a Motor Vehicle Not in Operation);" &
                                             "8 (Occupant of a Non-Motor Vehicle Transportation Device); or 9 (Witness).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Key A30. The detail string joins many short literals. Spacing between list items comes
        ' only from spaces inside those literals.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 31, key A31, the person-to-crash direction of A13. One person with P5 = K, among
        ' any number of uninjured persons, is enough to demand a K severity.
        ValidationRule = New ValidationRule With
                             {.RuleID = 31,
                              .SourceRuleID = "A31",
                              .RuleTitle = "If any person is killed then the Crash Severity must be a 'K'",
                              .RuleSummary = "If any person is killed then the Crash Severity must be a 'K'",
                              .RuleDetails = "If Injury Status (P5) = ‘K’ (Fatal Injury) for any involved persons, then Crash Severity (DOT5) must contain a value of ‘K’ (Fatal Injury).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Key A31, position 31. From A1 up to here the digits in the key equal the RuleID. That
        ' stops at W1.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 32, key A32. Any person with P5 of A, B or C allows a severity of K or A. For
        ' example, persons coded K and B satisfy both A31 and A32 with severity K. A severity of A
        ' would satisfy A32 but not A31.
        ValidationRule = New ValidationRule With
                             {.RuleID = 32,
                              .SourceRuleID = "A32",
                              .RuleTitle = "If any person is killed or injured then the Crash Severity must be a 'K' or an 'A'",
                              .RuleSummary = "If any person is killed or injured then the Crash Severity must be a 'K' or an 'A'",
                              .RuleDetails = "If Injury Status (P5) for any involved persons contains a value of: " &
                                             "A (Suspected Serious Injury), " &
                                             "B (Suspected Minor Injury), or " &
                                             "C (Possible Injury) then Crash Severity " &
                                             "(DOT5) must = ‘K’ (Fatal Injury)" &
                                             "or ‘A’ (Injury).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 33, key A33. Applies only when every person is O, so one injured person removes the
        ' condition entirely. It mirrors A15, which goes from a property-damage-only severity to
        ' the persons.
        ValidationRule = New ValidationRule With
                             {.RuleID = 33,
                              .SourceRuleID = "A33",
                              .RuleTitle = "If all persons have no apparent injury then the Crash severity must be a 'O'",
                              .RuleSummary = "If all persons have no apparent injury then the Crash severity must be a 'O'",
                              .RuleDetails = "If Injury Status (P5) = ‘O’ (No Apparent Injury) for all involved persons, then Crash Severity (DOT5) must = ‘O’ (Property Damage Only).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 34, key A34. For seating position 11, restraint values 5 through 8 are excluded.
        ' Each label is split across two literals, such as "Child Restraint System " and "Forward
        ' Facing),", which & joins back into one phrase.
        ValidationRule = New ValidationRule With
                             {.RuleID = 34,
                              .SourceRuleID = "A34",
                              .RuleTitle = "The driver of the vehicle cannot use restraint systems intended for children or infants",
                              .RuleSummary = "The driver of the vehicle cannot use restraint systems intended for children or infants",
                              .RuleDetails = "If Seating Position (P7) = 11 (Front-Left) then Restraint System (P8) must not contain any of the following values: " &
                                             "5 (Child Restraint System " &
                                             "Forward Facing)," &
                                             "6 (Child Restraint System " &
                                             "Rear Facing)," &
                                             "7 (Booster Seat), or " &
                                             "8 (Child Restraint Type " &
                                             "Unknown).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 35, key A35. Position 50 is allowed only with V8 of 17, 18 or 97. The title speaks
        ' of body types of trucks and the summary of trucks only. A21 permits 50 from the other
        ' side, for V8 of 17 and 18.
        ValidationRule = New ValidationRule With
                             {.RuleID = 35,
                              .SourceRuleID = "A35",
                              .RuleTitle = "Certain seating positions are applicable only to certain body types of trucks",
                              .RuleSummary = "Certain seating positions are applicable only to Trucks",
                              .RuleDetails = "If Seating Position (P7) = 50 (Sleeper Section of Cab (Truck)) then Body Type (V8) must be equal to one of the following values: " &
                                             "17 (Other Light Trucks (10,000 lbs. GVWR or less)),18 (Medium/Heavy Trucks (more than 10,000 lbs. GVWR)), or " &
                                             "97 (Other).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 36, key A36. Positions 50, 54 and 55 limit Restraint System to 0, 88, 97 or 99. For
        ' example, a person at position 54 with restraint 99 is inside the allowed set, and the
        ' same person with restraint 5 is not.
        ValidationRule = New ValidationRule With
                             {.RuleID = 36,
                              .SourceRuleID = "A36",
                              .RuleTitle = "Certain seating positions are valid only with certain vehicle body types",
                              .RuleSummary = "Certain seating positions are valid only with certain vehicle body types",
                              .RuleDetails = "If Seating Position (P7) any of the following values: " &
                                             "50 (Sleeper Section of Cab (Truck))," &
                                             "54 (Trailing Unit), or " &
                                             "55 (Riding on Motor Vehicle Exterior (non-trailing unit)), " &
                                             "then Restraint System (P8) must equal one of the following values: " &
                                             "0 (None Used-Motor Vehicle Occupant), " & _
                                             "88 (Not Applicable), " &
                                             "97 (Other), or " &
                                             "99 (Unknown).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 37, key A37. The trigger has two parts, both needed: restraint other than 88 and no
        ' helmet value. The allowed body types leave out 11, 12, 15 and 16, the group A18 pairs
        ' with restraint 88 and a required helmet.
        ValidationRule = New ValidationRule With
                             {.RuleID = 37,
                              .SourceRuleID = "A37",
                              .RuleTitle = "Without a restraint system or helmet, only certain vehicle body types are allowed",
                              .RuleSummary = "Without a restraint system or helmet, only certain vehicle body types are allowed",
                              .RuleDetails = "If Restraint System (P8) is not 88 (Not Applicable) and Helmet Use (P8) does not contain a value then Body Type (V8) must equal " &
                                             "one of the following values: " &
                                             "1 (Passenger Car)," &
                                             "2 ((Sport) Utility Vehicle)," &
                                             "3 (Passenger Van), " &
                                             "4 (Cargo Van (<10,000 lbs. GVWR))," &
                                             "5 (Pickup)," &
                                             "6 (Motor Home)," &
                                             "7 (School Bus)," &
                                             "8 (Transit Bus)," &
                                             "9 (Motorcoach)," &
                                             "10 (Other Bus)," &
                                             "13 (Low Speed Vehicle)," &
                                             "14 (Golf Cart)," &
                                             "17 (Other Light Trucks (10,000 lbs. GVWR or less))," &
                                             "18 (Medium/Heavy Trucks (more than 10,000 lbs. GVWR)), or " &
                                             "97 (Other).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 38, key A38. Ejection 88 is allowed only for V8 values 11 through 16 and 97. W20
        ' and A52, both disabled, look at the same body types from the other side, where ejection
        ' is not 88.
        ValidationRule = New ValidationRule With
                             {.RuleID = 38,
                              .SourceRuleID = "A38",
                              .RuleTitle = "When ejection status is not applicable, only certain body types are valid",
                              .RuleSummary = "When ejection status is not applicable, only certain body types are valid",
                              .RuleDetails = "If Ejection (P10) = 88 (Not Applicable) then Body Type (V8) must have one of the following values: " &
                                             "11 (Motorcycle)," &
                                             "12 (Moped)," &
                                             "13 (Low Speed Vehicle)," &
                                             "14 (Golf Cart)," &
                                             "15 (All Terrain Vehicle (ATV))," &
                                             "16 (Snowmobile), or " &
                                             "97 (Other).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 39, key A39. Driver action 08 needs a turning V18 of 6, 7 or 8. A record with
        ' action 08 and V18 = 3 does not satisfy it. A40 is the rule that pairs V18 = 3 with
        ' action 09.
        ValidationRule = New ValidationRule With
                             {.RuleID = 39,
                              .SourceRuleID = "A39",
                              .RuleTitle = "If a driver makes an improper turn then the Motor Vehicle Action must indicate the type of turn made",
                              .RuleSummary = "If a driver makes an improper turn then the Motor Vehicle Action must indicate the type of turn made",
                              .RuleDetails = "If Driver Actions (P14) = 08’ (Improper Turn) then Motor Vehicle Action (V18) must have one of the following values: " &
                                             "6 (Turning Right)," &
                                             "7 (Turning Left), or " &
                                             "8 (Making a U-Turn).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 40, key A40. A one-to-one pairing, action 09 to V18 = 3, unlike A39 and A41, which
        ' each accept several V18 values.
        ValidationRule = New ValidationRule With
                             {.RuleID = 40,
                              .SourceRuleID = "A40",
                              .RuleTitle = "If the driver's action included improper backing the the motor vehicle action must also indicate backing",
                              .RuleSummary = "If the driver's action included improper backing the the motor vehicle action must also indicate backing",
                              .RuleDetails = "If Driver Actions (P14) = 09’ (Improper Backing) then Motor Vehicle Action (V18) must = 3 (Backing).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 41, key A41. Action 10 accepts V18 of 5 or 14, passing a motor vehicle or passing a
        ' cyclist. For example, action 10 with V18 = 14 meets the text, and action 10 with V18 = 7
        ' does not.
        ValidationRule = New ValidationRule With
                             {.RuleID = 41,
                              .SourceRuleID = "A41",
                              .RuleTitle = "If the driver action's includes improper passing then the motor vehicle action must indicate the type of vehicle being passed",
                              .RuleSummary = "If the driver action's includes improper passing then the motor vehicle action must indicate the type of vehicle being passed",
                              .RuleDetails = "If Driver Actions (P14) = 10 (Improper Passing) then Motor Vehicle Action (V18) must = 5 (Overtaking/Passing Motor Vehicle) or 14 (Overtaking/Passing Cyclist).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 42, key A42. Statuses 3 and 2 require a test type that is neither blank nor 88. A43
        ' runs the other way, so taken together a type other than 88 occurs exactly when the
        ' status is 2 or 3.
        ValidationRule = New ValidationRule With
                             {.RuleID = 42,
                              .SourceRuleID = "A42",
                              .RuleTitle = "If an alcohol test was given or refused then the type of test is required",
                              .RuleSummary = "If an alcohol test was given or refused then the type of test is required",
                              .RuleDetails = "If Alcohol Test Status (P19) = 3 (Test Given) or 2 (Test Refused) then Type of Alcohol Test (P19) cannot be blank or 88 (Not Applicable).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 43, key A43. A blank type or a type of 88 leaves the status free. Any other type
        ' ties the status to 2 or 3. For example, a type other than 88 with status 1 is the
        ' mismatch this text names.
        ValidationRule = New ValidationRule With
                             {.RuleID = 43,
                              .SourceRuleID = "A43",
                              .RuleTitle = "If an alcohol test type is specified then the test status must indicate that a test was given or refused",
                              .RuleSummary = "If an alcohol test type is specified then the test status must indicate that a test was given or refused",
                              .RuleDetails = "If Type of Alcohol Test (P19) contains a value other than 88 (Not Applicable) then Alcohol Test Status (P19) must = 3 (Test Given) or 2 (Test Refused).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 44, key A44, the drug-test counterpart of A42 on P21. Its wording only says the
        ' type is required and, unlike A42, does not mention 88.
        ValidationRule = New ValidationRule With
                             {.RuleID = 44,
                              .SourceRuleID = "A44",
                              .RuleTitle = "If drug test was given or refused then the type of drug test is required",
                              .RuleSummary = "If drug test was given or refused then the type of drug test is required",
                              .RuleDetails = "If Drug Test Status (P21) = 3 (Test Given) or 2 (Test Refused) then Type of Drug Test (P21) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 45, key A45, the drug-test counterpart of A43. Its text gives no exception for 88:
        ' any value in the type field ties the status to 2 or 3.
        ValidationRule = New ValidationRule With
                             {.RuleID = 45,
                              .SourceRuleID = "A45",
                              .RuleTitle = "If a drug test type is specified then the drug test status must indicate that a test was given or refused",
                              .RuleSummary = "If a drug test type is specified then the drug test status must indicate that a test was given or refused",
                              .RuleDetails = "If Type of Drug Test (P21) contain values then Drug Test Status (P21) must = 3 (Test Given) or 2 (Test Refused).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 46, key A46. Concerns only drivers, P4 = 1, and only the row of P7. In the position
        ' lists of A20 and A21, codes 11 to 13 carry Front labels and 21 to 23 carry Second
        ' labels. A driver at 21 is therefore the kind of entry this text excludes.
        ValidationRule = New ValidationRule With
                             {.RuleID = 46,
                              .SourceRuleID = "A46",
                              .RuleTitle = "A driver's seat must be in the first row",
                              .RuleSummary = "A driver's seat must be in the first row",
                              .RuleDetails = "If PersonType (P4) = 1 (Driver) then the SeatingPosition (P7) cannot indicate a row greater than 1.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 47, key A47. A uniqueness rule across persons, with the same sentence in all three
        ' text fields. Two persons sharing the same PersonID value break it.
        ValidationRule = New ValidationRule With
                             {.RuleID = 47,
                              .SourceRuleID = "A47",
                              .RuleTitle = "The value of the PersonID field for each person must be unique",
                              .RuleSummary = "The value of the PersonID field for each person must be unique",
                              .RuleDetails = "The value of the PersonID field for each person must be unique.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 48, key A48, the vehicle counterpart of A47. The SourceRuleIDs of this catalogue
        ' are themselves kept unique by the Collection: a second Add with key "A48" raises an
        ' error instead of storing a duplicate.
        ValidationRule = New ValidationRule With
                             {.RuleID = 48,
                              .SourceRuleID = "A48",
                              .RuleTitle = "The value of the VehicleID field for each vehicle must be unique",
                              .RuleSummary = "The value of the VehicleID field for each vehicle must be unique",
                              .RuleDetails = "The value of the VehicleID field for each vehicle must be unique.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 49, key W1, the first Warning. From here the key prefix changes to W while RuleID
        ' continues at 49, so the number in a key no longer follows RuleID. Warning details are
        ' worded as the inconsistency found; here it is C7 = 10 with no person whose P4 is 5 or 6.
        ValidationRule = New ValidationRule With
                             {.RuleID = 49,
                              .SourceRuleID = "W1",
                              .RuleTitle = "If a crash involves a pedalcycle/pedalcyclist then at leat one nonmotorist must be a cyclist",
                              .RuleSummary = "If a crash involves a pedalcycle/pedalcyclist then at leat one nonmotorist must be a cyclist",
                              .RuleDetails = "The First Harmful Event (C7) has a value of 10 (Pedalcycle/Pedalcyclist) although no involved persons have a value for Non-Motorist Person Type (P4) that is either 5 (Bicyclist), or 6 (Other Cyclist).",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ' Key W1 at position 49. Item(49) and Item("W1") return the same object.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 50, key W2. Describes a railway-vehicle first harmful event, C7 = 12, without C16 =
        ' 6. A crash at C16 = 6 with a different C7 is not covered here.
        ValidationRule = New ValidationRule With
                             {.RuleID = 50,
                              .SourceRuleID = "W2",
                              .RuleTitle = "If a crash involves a railway vehicle then the crash location should be at a railway crossing",
                              .RuleSummary = "If a crash involves a railway vehicle then the crash location should be at a railway crossing",
                              .RuleDetails = "The First Harmful Event (C7) = 12 (Railway Vehicle (train, engine)) although Crash Specific Location (C16) does not contain the value of 6 (Railway Grade Crossing).",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 51, key W3. Weather codes 5 through 8 in any of the five months May to September
        ' are flagged. For example, snow (7) in June matches, and rain (4) in June does not, since
        ' 4 is outside the list.
        ValidationRule = New ValidationRule With
                             {.RuleID = 51,
                              .SourceRuleID = "W3",
                              .RuleTitle = "Winter weather conditions should not occur during summer months",
                              .RuleSummary = "Winter weather conditions should not occur during summer months",
                              .RuleDetails = "The value of Weather Condition (C11) is one of the following: 5 (Sleet or Hail), 6 (Freezing Rain/Drizzle), 7 (Snow), or 8 (Blowing Snow) although the month that the crash occurred in May, June, July, August, or September.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 52, key W4. Surface C13 = 1 with weather 4 through 8. Its list starts one code
        ' lower than W3's, adding rain (4).
        ValidationRule = New ValidationRule With
                             {.RuleID = 52,
                              .SourceRuleID = "W4",
                              .RuleTitle = "If the trafficway surface conditions are dry then wet weather conditions should not be indicated",
                              .RuleSummary = "If the trafficway surface conditions are dry then wet weather conditions should not be indicated",
                              .RuleDetails = "The Trafficway Surface Conditions (C13) = 1 (Dry) although the Weather Condition (C11) contains one of the following values: 4 (Rain), 5 (Sleet or Hail), 6 (Freezing Rain/Drizzle), 7 (Snow), or 8 (Blowing Snow).",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 53, key W5, the surface-condition companion of W3 for the same five months, using
        ' C13 codes 3, 4 and 5 instead of weather codes.
        ValidationRule = New ValidationRule With
                             {.RuleID = 53,
                              .SourceRuleID = "W5",
                              .RuleTitle = "Snow-like trafficway surface conditions are reported during summer months",
                              .RuleSummary = "Snow-like trafficway surface conditions are reported during summer months",
                              .RuleDetails = "The value of Trafficway Surface Conditions (C13) contains one of the following: 3 (Snow), 4 (Slush) or 5 (Ice/Frost) although the month that the crash occurred in May, June, July, August, or September.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 54, key W6. Opens nine light-condition checks, W6 to W14, arranged as three light
        ' values (Daylight, Dawn, Dusk) by three month groups (December to February, March and
        ' November, April to October). Here Daylight between 18:30 and 6:15 in the winter months
        ' is flagged. The span crosses midnight, so 23:00 and 02:00 both fall inside it.
        ValidationRule = New ValidationRule With
                             {.RuleID = 54,
                              .SourceRuleID = "W6",
                              .RuleTitle = "Daylight conditions are inconsistent with the time of day for this month of the year",
                              .RuleSummary = "Daylight conditions are inconsistent with the time of day for this month of the year",
                              .RuleDetails = "The Crash Date indicates a month of December, January, or February and the Light Conditions (C12) has a value of 1 (Daylight) although (C3) Crash Time is between 18:30 and 6:15. ",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 55, key W7. Shares its title and summary with W6 and W8. Only SourceRuleID, RuleID
        ' and the details tell them apart, so title text cannot identify a rule. For March and
        ' November the span is 20:00 to 05:30.
        ValidationRule = New ValidationRule With
                             {.RuleID = 55,
                              .SourceRuleID = "W7",
                              .RuleTitle = "Daylight conditions are inconsistent with the time of day for this month of the year",
                              .RuleSummary = "Daylight conditions are inconsistent with the time of day for this month of the year",
                              .RuleDetails = "The Crash Date indicates a month of March or November and the Light Conditions (C12) = 1 (Daylight) although (C3) Crash Time is between 20:00 and 05:30. ",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 56, key W8. For April to October the span narrows to 21:15 to 05:00. For example,
        ' Daylight reported at 21:30 in July lies inside the span and is flagged, while 20:30 is
        ' outside it.
        ValidationRule = New ValidationRule With
                             {.RuleID = 56,
                              .SourceRuleID = "W8",
                              .RuleTitle = "Daylight conditions are inconsistent with the time of day for this month of the year",
                              .RuleSummary = "Daylight conditions are inconsistent with the time of day for this month of the year",
                              .RuleDetails = "The Crash Date indicates a month of April, May, June, July, August, September, or October and the Light Conditions (C12) = 1 (Daylight) although (C3) Crash Time is between 21:15 and 05:00.  ",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ' Key W8 at position 56. The three daylight rules sit next to each other, so For Each
        ' visits them in month-group order.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 57, key W9. The Dawn rules are worded as not between, so the flagged times lie
        ' outside the window. For the winter months, Dawn at 5:00 or at 9:00 is flagged, and Dawn
        ' at 7:00 is not.
        ValidationRule = New ValidationRule With
                             {.RuleID = 57,
                              .SourceRuleID = "W9",
                              .RuleTitle = "Light conditions for Dawn are inconsistent with the time of day for this month of the year",
                              .RuleSummary = "Light conditions for Dawn are inconsistent with the time of day for this month of the year",
                              .RuleDetails = "The Crash Date indicates a month of December, January, or February and the Light Conditions (C12) has a value of 2 (Dawn) although (C3) Crash Time is not between 6:00 EST and 8:00. ",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 58, key W10. For March and November the Dawn window opens at 5:45 and closes at
        ' 8:00, a quarter hour earlier than the opening in W9.
        ValidationRule = New ValidationRule With
                             {.RuleID = 58,
                              .SourceRuleID = "W10",
                              .RuleTitle = "Light conditions for Dawn are inconsistent with the time of day for this month of the year",
                              .RuleSummary = "Light conditions for Dawn are inconsistent with the time of day for this month of the year",
                              .RuleDetails = "The Crash Date indicates a month of March or November and the Light Conditions (C12) has a value of 2 (Dawn) although (C3) Crash Time is not between 5:45 and 8:00. ",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 59, key W11. For April to October the Dawn window is 4:45 to 8:00. The closing time
        ' of 8:00 is the same in all three Dawn rules.
        ValidationRule = New ValidationRule With
                             {.RuleID = 59,
                              .SourceRuleID = "W11",
                              .RuleTitle = "Light conditions for Dawn are inconsistent with the time of day for this month of the year",
                              .RuleSummary = "Light conditions for Dawn are inconsistent with the time of day for this month of the year",
                              .RuleDetails = "The Crash Date indicates a month of April, May, June, July, August, September, or October and the Light Conditions (C12) has a value of 2 (Dawn) although (C3) Crash Time is not between 4:45 and 8:00. ",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 60, key W12. The Dusk windows are written with pm, unlike the 24-hour times in W6
        ' to W8: 3:45 pm to 6:15 pm is 15:45 to 18:15. A winter Dusk at 17:00 is inside the window
        ' and not flagged.
        ValidationRule = New ValidationRule With
                             {.RuleID = 60,
                              .SourceRuleID = "W12",
                              .RuleTitle = "Light conditions for Dusk are inconsistent with the time of day for this month of the year",
                              .RuleSummary = "Light conditions for Dusk are inconsistent with the time of day for this month of the year",
                              .RuleDetails = "The Crash Date indicates a month of December, January, or February and the Light Conditions (C12) has a value of 3 (Dusk) although (C3) Crash Time is not between 3:45 pm and 6:15 pm. ",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 61, key W13. The March and November Dusk window, 4:15 pm to 7:45 pm, which is 16:15
        ' to 19:45 in 24-hour form.
        ValidationRule = New ValidationRule With
                             {.RuleID = 61,
                              .SourceRuleID = "W13",
                              .RuleTitle = "Light conditions for Dusk are inconsistent with the time of day for this month of the year",
                              .RuleSummary = "Light conditions for Dusk are inconsistent with the time of day for this month of the year",
                              .RuleDetails = "The Crash Date indicates a month of March or November and the Light Conditions (C12) has a value of 3 (Dusk) although (C3) Crash Time is not between 4:15 pm and 7:45 pm. ",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 62, key W14. The April to October Dusk window, 5:15 pm to 9:00 pm, or 17:15 to
        ' 21:00. Dusk at 21:30 in August lies outside it and matches the text.
        ValidationRule = New ValidationRule With
                             {.RuleID = 62,
                              .SourceRuleID = "W14",
                              .RuleTitle = "Light conditions for Dusk are inconsistent with the time of day for this month of the year",
                              .RuleSummary = "Light conditions for Dusk are inconsistent with the time of day for this month of the year",
                              .RuleDetails = "The Crash Date indicates a month of April, May, June, July, August, September, or October and the Light Conditions (C12) has a value of 3 (Dusk) although (C3) Crash Time is not between 5:15 pm and 9:00 pm.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 63, key W15. Dark conditions 4, 5 and 6 between 08:00 and 15:00 are flagged. Its
        ' month group, November through March, differs from the three-way split of W6 to W14 by
        ' putting March and November together with the winter months.
        ValidationRule = New ValidationRule With
                             {.RuleID = 63,
                              .SourceRuleID = "W15",
                              .RuleTitle = "Nighttime light conditions are inconsistent with the time of day for this month of the year",
                              .RuleSummary = "Nighttime light conditions are inconsistent with the time of day for this month of the year",
                              .RuleDetails = "The Crash Date indicates a month of November, December, January, Feburay, or March and Light Conditions (C12) equals one of the following values: 4 (Dark - Lighted), 5 (Dark - Not Lighted), or 6 (Dark Unknown Lighting) although (C3) Crash Time is between 08:00 and 15:00.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 64, key W16. The April to October span for dark conditions is wider, 07:00 to
        ' 16:00. Dark - Lighted at 07:30 in May is flagged here, while the same time in January
        ' lies outside the 08:00 start of W15.
        ValidationRule = New ValidationRule With
                             {.RuleID = 64,
                              .SourceRuleID = "W16",
                              .RuleTitle = "Nighttime light conditions are inconsistent with the time of day for this month of the year",
                              .RuleSummary = "Nighttime light conditions are inconsistent with the time of day for this month of the year",
                              .RuleDetails = "The Crash Date indicates a month of April, May, June, July, August, September, or October and Light Conditions (C12) equals one of the following values: 4 (Dark - Lighted), 5 (Dark - Not Lighted), or 6 (Dark Unknown Lighting) although (C3) Crash Time is between 07:00 and 16:00.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ' Key W16, position 64. The month groups used by W15 and W16 together cover all twelve
        ' months.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 65, key W17. The text derives the driver's age from Date of Birth P2 and uses a
        ' threshold of 3 years for V8 values 12 through 16. W18 uses 16 years for another set of
        ' types, and body type 11 appears only in W18.
        ValidationRule = New ValidationRule With
                             {.RuleID = 65,
                              .SourceRuleID = "W17",
                              .RuleTitle = "The driver's age is inconsistent with the vehicle body type",
                              .RuleSummary = "The driver's age is inconsistent with the vehicle body type",
                              .RuleDetails = "The Body Type (V8) contains one of the following values 12 (Moped), 13 (Low Speed Vehicle), 14 (Golf Cart), 15 (All Terrain Vehicle (ATV)), or 16 (Snowmobile) although the driver’s age, as derived from P2 (Date of Birth), is less than 3 years",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 66, key W18. The 16-year threshold covers V8 1 through 11, 17, 18 and 97. For
        ' example, a 15-year-old driver of a pickup (5) is flagged. The same driver on a moped
        ' (12) is outside this list and over W17's 3-year threshold.
        ValidationRule = New ValidationRule With
                             {.RuleID = 66,
                              .SourceRuleID = "W18",
                              .RuleTitle = "The driver's age is inconsistent with the vehicle body type",
                              .RuleSummary = "The driver's age is inconsistent with the vehicle body type",
                              .RuleDetails = "The Body Type (V8) contains one of the following values:  " &
                                             "1 (Passenger Car), " &
                                             "2 ((Sport) Utility Vehicle), " &
                                             "3 (Passenger Van), " &
                                             "4 (Cargo Van (<10,000 lbs. GVWR)),  " &
                                             "5 (Pickup Truck), " &
                                             "6 (Motor Home), " &
                                             "7 (School Bus), " &
                                             "8 (Transit Bus), " &
                                             "9 (Motorcoach), " &
                                             "10 (Other Bus),  " &
                                             "11 (Motorcycle), " &
                                             "17 (Other Light Trucks (10,000 lbs. GVWR or less)), " &
                                             "18 (Medium/Heavy Trucks (more than 10,000 lbs. GVWR)), or  " &
                                             "97 (Other) although the driver’s age, as derived from P2 (Date of Birth), is less than 16 years.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 67, key W19. Uses the same body type list as A17 and flags any helmet value other
        ' than 88 for those types, as a Warning rather than an Acceptance rule.
        ValidationRule = New ValidationRule With
                             {.RuleID = 67,
                              .SourceRuleID = "W19",
                              .RuleTitle = "The motorist's helmet use is inconsistent with the vehicle body type",
                              .RuleSummary = "The motorist's helmet use is inconsistent with the vehicle body type",
                              .RuleDetails = "If Body Type (V8) equals any of the following values: " &
                                             "1 (Passenger Car), " &
                                             "2 ((Sport) Utility Vehicle), " &
                                             "3 (Passenger Van), " &
                                             "4 (Cargo Van (<10,000 lbs. GVWR)), " &
                                             "5 (Pickup), " &
                                             "6 (Motor Home), " &
                                             "7 (School Bus), " &
                                             "8 (Transit Bus), " &
                                             "9 (Motorcoach), " &
                                             "10 (Other Bus), " &
                                             "17 (Other Light Trucks (10,000 lbs. GVWR or less)), or " &
                                             "18 (Medium/Heavy Trucks (more than 10,000 lbs. GVWR)), and Helmet Use (P8) contain a value other than 88 (Not Applicable).",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 68, key W20, disabled. Its details match those of A52 (RuleID 77) word for word.
        ' W20 is typed Warning and A52 Acceptance, and both are created disabled.
        ValidationRule = New ValidationRule With
                             {.RuleID = 68,
                              .SourceRuleID = "W20",
                              .RuleTitle = "The ejection status of the motorist is inconsistent with the vehicle body type",
                              .RuleSummary = "The ejection status of the motorist is inconsistent with the vehicle body type",
                              .RuleDetails = "If Body Type (V8) has a value equal to any of the following: 11 (Motorcycle), 12 (Moped), 13 (Low Speed Vehicle), 14 (Golf Cart), 15 (All Terrain Vehicle (ATV)), " &
                                             "16 (Snowmobile) and Ejection (P10) does not have a value of 88 (Not Applicable).",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = False}
        ' Key W20. It is stored and counted like any other entry, even though Enabled is False.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 69, key W21. Three conditions must all hold: restraint 88, a helmet value, and a V8
        ' outside 11 through 16 and 97. For example, a passenger car (1) with restraint 88 and a
        ' helmet entry matches.
        ValidationRule = New ValidationRule With
                             {.RuleID = 69,
                              .SourceRuleID = "W21",
                              .RuleTitle = "The restraint system is inconsistent with the helmet use and vehicle body type",
                              .RuleSummary = "The restraint system is inconsistent with the helmet use and vehicle body type",
                              .RuleDetails = "If Restraint System (P8) = 88 (Not Applicable) and Helmet Use (P8) contains a value and Body Type (V8) is not one of the following values: " & _
                                             "11 (Motorcycle), 12 (Moped), 13 Low Speed Vehicle), 14 (Golf Cart), 15 (All Terrain Vehicle (ATV)), 16 (Snowmobile), or 97 (Other).",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 70, key W22. A length threshold: a narrative of 9 characters matches the text, and
        ' one of 10 characters does not. Title and summary state the same limit.
        ValidationRule = New ValidationRule With
                             {.RuleID = 70,
                              .SourceRuleID = "W22",
                              .RuleTitle = "The number of characters in Narrative (DOT9) should not be less than 10",
                              .RuleSummary = "The number of characters in Narrative (DOT9) should not be less than 10",
                              .RuleDetails = "If the number of characters in Narrative (DOT9) is less than 10.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 71, key W23. The case described is a crash location where either coordinate is
        ' missing, which includes the case where both are missing.
        ValidationRule = New ValidationRule With
                             {.RuleID = 71,
                              .SourceRuleID = "W23",
                              .RuleTitle = "Both the longitude and latitude should be provided",
                              .RuleSummary = "Both the longitude and latitude should be provided",
                              .RuleDetails = " If either the value of Longitude or the value of Latitude, under C6 Crash Location, is not provided.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 72, key A49. Acceptance numbering resumes after W23, so A and W keys are
        ' interleaved from here on. For Each returns this rule right after W23 because the
        ' collection keeps add order.
        ValidationRule = New ValidationRule With
                             {.RuleID = 72,
                              .SourceRuleID = "A49",
                              .RuleTitle = "If a nonmotorist is classified as a bicyclist, the bicycle appendix data must be completed",
                              .RuleSummary = "If a nonmotorist is classified as a bicyclist, the bicycle appendix data must be completed",
                              .RuleDetails = "If a nonmotorist is classified as a bicyclist, the bicycle appendix data must be completed.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Key A49, position 72. From here on, neither prefix nor number predicts the position;
        ' only RuleID does.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 73, key A50. A section-based rule: any person recorded in the Driver section needs
        ' P4 = 1.
        ValidationRule = New ValidationRule With
                             {.RuleID = 73,
                              .SourceRuleID = "A50",
                              .RuleTitle = "The PersonType (P4) in the Driver section must be 1 (Driver)",
                              .RuleSummary = "The PersonType (P4) in the Driver section must be 1 (Driver)",
                              .RuleDetails = "The PersonType (P4) in the Driver section must be 1 (Driver).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 74, key A51, disabled. For the Passenger and BusPassenger sections its text allows
        ' P4 of 2 or 7.
        ValidationRule = New ValidationRule With
                             {.RuleID = 74,
                              .SourceRuleID = "A51",
                              .RuleTitle = "The PersonType (P4) in the Passenger and BusPassenger section must be either 2 (Passenger) or 7 (Occupant of a Motor Vehicle Not in Operation)",
                              .RuleSummary = "The PersonType (P4) in the Passenger and BusPassenger section must be either 2 (Passenger) or 7 (Occupant of a Motor Vehicle Not in Operation)",
                              .RuleDetails = "The PersonType (P4) in the Passenger and BusPassenger section must be either 2 (Passenger) or 7 (Occupant of a Motor Vehicle Not in Operation).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 75, key W24. It depends on stored data as well as the report: DOT17 is True but no
        ' matching case identifier exists in the database. W25 is its mirror image.
        ValidationRule = New ValidationRule With
                             {.RuleID = 75,
                              .SourceRuleID = "W24",
                              .RuleTitle = "The ReportRevisionStatus (DOT17) is set to True, but a matching case identifier was not found in the database",
                              .RuleSummary = "The ReportRevisionStatus (DOT17) is set to True, but a matching case identifier was not found in the database",
                              .RuleDetails = "The ReportRevisionStatus (DOT17) is set to True, but a matching case identifier was not found in the database.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 76, key W25. DOT17 is not True but a matching case identifier is found. At most one
        ' of W24 and W25 can describe a given report. True with a match, or not True without one,
        ' meets neither.
        ValidationRule = New ValidationRule With
                             {.RuleID = 76,
                              .SourceRuleID = "W25",
                              .RuleTitle = "The ReportRevisionStatus (DOT17) is not set to True, but a matching case identifier was found in the database",
                              .RuleSummary = "The ReportRevisionStatus (DOT17) is not set to True, but a matching case identifier was found in the database",
                              .RuleDetails = "The ReportRevisionStatus (DOT17) is not set to True, but a matching case identifier was found in the database.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 77, key A52, disabled. Same body types and ejection test as W20; the two differ
        ' only in key, RuleID and RuleType.
        ValidationRule = New ValidationRule With
                             {.RuleID = 77,
                              .SourceRuleID = "A52",
                              .RuleTitle = "The ejection status of the motorist is inconsistent with the vehicle body type",
                              .RuleSummary = "The ejection status of the motorist is inconsistent with the vehicle body type",
                              .RuleDetails = "If Body Type (V8) has a value equal to any of the following: 11 (Motorcycle), 12 (Moped), 13 (Low Speed Vehicle), 14 (Golf Cart), 15 (All Terrain Vehicle (ATV)), " &
                                             "16 (Snowmobile) and Ejection (P10) does not have a value of 88 (Not Applicable).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 78, key A53. A placement rule tying bus vehicles to the BusPassenger section for
        ' their passengers. A51 describes the P4 values expected inside that section.
        ValidationRule = New ValidationRule With
                             {.RuleID = 78,
                              .SourceRuleID = "A53",
                              .RuleTitle = "If the vehicle type is a bus, the passengers must be in the BusPassenger section",
                              .RuleSummary = "If the vehicle type is a bus, the passengers must be in the BusPassenger section",
                              .RuleDetails = "If the vehicle type is a bus, the passengers must be in the BusPassenger section.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 79, key A54. When the crash is not at an intersection, both the direction and the
        ' distance from the nearest landmark are called for. Either one alone does not meet the
        ' text.
        ValidationRule = New ValidationRule With
                             {.RuleID = 79,
                              .SourceRuleID = "A54",
                              .RuleTitle = "If the crash is not at an intersection, then direction and distance from nearest landmark is required",
                              .RuleSummary = "If the crash is not at an intersection, then direction and distance from nearest landmark is required",
                              .RuleDetails = "If the crash is not at an intersection, then direction and distance from nearest landmark is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 80, key A55. Applies only when the motor vehicle count is exactly 1 and there are
        ' no bicycles. For example, one motor vehicle, no bicycles and C7 = 14 breaks it, while
        ' the same C7 with one bicycle present is outside its condition. A70 and A71 use the same
        ' condition.
        ValidationRule = New ValidationRule With
                             {.RuleID = 80,
                              .SourceRuleID = "A55",
                              .RuleTitle = "If CountOfMotorVehicles (DOT65) = 1 and there are no bicycles, then First Harmful Event (C7) must not be 14 (Motor Vehicle in Operation) or 15 (Parked Motor Vehicle)",
                              .RuleSummary = "If CountOfMotorVehicles (DOT65) = 1 and there are no bicycles, then First Harmful Event (C7) must not be 14 (Motor Vehicle in Operation) or 15 (Parked Motor Vehicle)",
                              .RuleDetails = "If CountOfMotorVehicles (DOT65) = 1 and there are no bicycles, then First Harmful Event (C7) must not be 14 (Motor Vehicle in Operation) or 15 (Parked Motor Vehicle).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Key A55, position 80.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 81, key A56. Per vehicle: the Most Harmful Event V21 must appear among that same
        ' vehicle's Sequence of Events V20 values. A vehicle whose V21 value is found nowhere in
        ' its own V20 list breaks it, even if another vehicle lists that value.
        ValidationRule = New ValidationRule With
                             {.RuleID = 81,
                              .SourceRuleID = "A56",
                              .RuleTitle = "Most Harmful Event for this Motor Vehicle (V21) must be included in at least one Sequence of Events (V20) for each vehicle involved in the crash",
                              .RuleSummary = "Most Harmful Event for this Motor Vehicle (V21) must be included in at least one Sequence of Events (V20) for each vehicle involved in the crash",
                              .RuleDetails = "Most Harmful Event for this Motor Vehicle (V21) must be included in at least one Sequence of Events (V20) for each vehicle involved in the crash.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 82, key A57. Opens a run of rules, A57 to A66 plus W26, that share the wording
        ' cannot be blank or 88 (Not Applicable) for all occurrences and differ only in the field
        ' named. Here the field is Weather Condition C11.
        ValidationRule = New ValidationRule With
                             {.RuleID = 82,
                              .SourceRuleID = "A57",
                              .RuleTitle = "The value of Weather Condition (C11) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleSummary = "The value of Weather Condition (C11) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleDetails = "The value of Weather Condition (C11) cannot be blank or 88 (Not Applicable) for all occurrences.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 83, key A58. The same pattern applied to the environmental contributing
        ' circumstances field, C14.
        ValidationRule = New ValidationRule With
                             {.RuleID = 83,
                              .SourceRuleID = "A58",
                              .RuleTitle = "The value of Contributing Circumstances, Environmental (C14) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleSummary = "The value of Contributing Circumstances, Environmental (C14) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleDetails = "The value of Contributing Circumstances, Environmental (C14) cannot be blank or 88 (Not Applicable) for all occurrences.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 84, key A59. The same pattern for road contributing circumstances, C15.
        ValidationRule = New ValidationRule With
                             {.RuleID = 84,
                              .SourceRuleID = "A59",
                              .RuleTitle = "The value of Contributing Circumstances, Road (C15) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleSummary = "The value of Contributing Circumstances, Road (C15) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleDetails = "The value of Contributing Circumstances, Road (C15) cannot be blank or 88 (Not Applicable) for all occurrences.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 85, key A60. Adds an exemption on Vehicle Unit Type V2: a vehicle coded 02, 04 or
        ' 99 is outside the requirement. The exemption appears in all three text fields.
        ValidationRule = New ValidationRule With
                             {.RuleID = 85,
                              .SourceRuleID = "A60",
                              .RuleTitle = "The value of Sequence of Events (V20) cannot be blank or 88 (Not Applicable) for all occurrences unless Vehicle Unit Type (V2) is 02 (Parked Motor Vehicle), 04 (Non-Collision Vehicle), or 99 (Unknown)",
                              .RuleSummary = "The value of Sequence of Events (V20) cannot be blank or 88 (Not Applicable) for all occurrences unless Vehicle Unit Type (V2) is 02 (Parked Motor Vehicle), 04 (Non-Collision Vehicle), or 99 (Unknown)",
                              .RuleDetails = "The value of Sequence of Events (V20) cannot be blank or 88 (Not Applicable) for all occurrences unless Vehicle Unit Type (V2) is 02 (Parked Motor Vehicle), 04 (Non-Collision Vehicle), or 99 (Unknown).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Key A60, position 85.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 86, key A61. Applies A60's V2 exemption to Contributing Circumstances, Vehicle V25.
        ' A vehicle with V2 = 04 is therefore outside both A60 and A61.
        ValidationRule = New ValidationRule With
                             {.RuleID = 86,
                              .SourceRuleID = "A61",
                              .RuleTitle = "The value of Contributing Circumstances, Vehicle (V25) cannot be blank or 88 (Not Applicable) for all occurrences unless Vehicle Unit Type (V2) is 02 (Parked Motor Vehicle), 04 (Non-Collision Vehicle), or 99 (Unknown)",
                              .RuleSummary = "The value of Contributing Circumstances, Vehicle (V25) cannot be blank or 88 (Not Applicable) for all occurrences unless Vehicle Unit Type (V2) is 02 (Parked Motor Vehicle), 04 (Non-Collision Vehicle), or 99 (Unknown)",
                              .RuleDetails = "The value of Contributing Circumstances, Vehicle (V25) cannot be blank or 88 (Not Applicable) for all occurrences unless Vehicle Unit Type (V2) is 02 (Parked Motor Vehicle), 04 (Non-Collision Vehicle), or 99 (Unknown).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 87, key A62. Damaged Areas V19 carries no V2 exemption, unlike A60 and A61, so a
        ' parked vehicle coded 02 is still covered. A27 and A28 also read V19, through its 00
        ' value.
        ValidationRule = New ValidationRule With
                             {.RuleID = 87,
                              .SourceRuleID = "A62",
                              .RuleTitle = "The value of Damaged Areas (V19) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleSummary = "The value of Damaged Areas (V19) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleDetails = "The value of Damaged Areas (V19) cannot be blank or 88 (Not Applicable) for all occurrences.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 88, key A63, Driver Actions P14. A39 to A41 test particular P14 values, while this
        ' rule only concerns whether the field holds a real value.
        ValidationRule = New ValidationRule With
                             {.RuleID = 88,
                              .SourceRuleID = "A63",
                              .RuleTitle = "The value of Driver Actions (P14) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleSummary = "The value of Driver Actions (P14) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleDetails = "The value of Driver Actions (P14) cannot be blank or 88 (Not Applicable) for all occurrences.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 89, key A64. Covers non-motorist action at time of crash, P24, a field also named
        ' among those A29 requires and those A30 is triggered by.
        ValidationRule = New ValidationRule With
                             {.RuleID = 89,
                              .SourceRuleID = "A64",
                              .RuleTitle = "The value of Non-Motorist Action/Circumstances at Time of Crash (P24) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleSummary = "The value of Non-Motorist Action/Circumstances at Time of Crash (P24) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleDetails = "The value of Non-Motorist Action/Circumstances at Time of Crash (P24) cannot be blank or 88 (Not Applicable) for all occurrences.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 90, key A65. Covers non-motorist safety equipment, P26, which is likewise listed in
        ' A29 and A30.
        ValidationRule = New ValidationRule With
                             {.RuleID = 90,
                              .SourceRuleID = "A65",
                              .RuleTitle = "The value of Non-Motorist Safety Equipment (P26) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleSummary = "The value of Non-Motorist Safety Equipment (P26) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleDetails = "The value of Non-Motorist Safety Equipment (P26) cannot be blank or 88 (Not Applicable) for all occurrences.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 91, key W26. Uses the same cannot be wording as the Acceptance rules around it but
        ' is created as a Warning. The RuleType value, not the wording, records which kind of rule
        ' it is.
        ValidationRule = New ValidationRule With
                             {.RuleID = 91,
                              .SourceRuleID = "W26",
                              .RuleTitle = "The value of Witness Statement Source on the Witness Appendix cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleSummary = "The value of Witness Statement Source on the Witness Appendix cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleDetails = "The value of Witness Statement Source on the Witness Appendix cannot be blank or 88 (Not Applicable) for all occurrences.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 92, key A66, Condition at Time of Crash P17. A85 separately requires P17 for
        ' drivers and non-motorists.
        ValidationRule = New ValidationRule With
                             {.RuleID = 92,
                              .SourceRuleID = "A66",
                              .RuleTitle = "The value of Condition at Time of Crash (P17) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleSummary = "The value of Condition at Time of Crash (P17) cannot be blank or 88 (Not Applicable) for all occurrences",
                              .RuleDetails = "The value of Condition at Time of Crash (P17) cannot be blank or 88 (Not Applicable) for all occurrences.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Key A66, position 92.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 93, key A67. The most basic structural check: a crash with zero vehicles breaks it,
        ' and one vehicle satisfies it.
        ValidationRule = New ValidationRule With
                             {.RuleID = 93,
                              .SourceRuleID = "A67",
                              .RuleTitle = "The crash must contain at least one vehicle",
                              .RuleSummary = "The crash must contain at least one vehicle",
                              .RuleDetails = "The crash must contain at least one vehicle.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Key A67, position 93.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 94, key W27. Zero drivers only produces a warning, in contrast to A67, where zero
        ' vehicles falls under an Acceptance rule. A crash with one parked vehicle and no driver
        ' meets A67 but matches W27.
        ValidationRule = New ValidationRule With
                             {.RuleID = 94,
                              .SourceRuleID = "W27",
                              .RuleTitle = "The crash should contain at least one driver",
                              .RuleSummary = "The crash should contain at least one driver",
                              .RuleDetails = "The crash should contain at least one driver.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 95, key A68. The text compares the date with the current date, so the same report
        ' can meet or miss it depending on when it is read. A crash dated the current day is not
        ' prior to it.
        ValidationRule = New ValidationRule With
                             {.RuleID = 95,
                              .SourceRuleID = "A68",
                              .RuleTitle = "The Crash Date (C3) must be prior to the current date",
                              .RuleSummary = "The Crash Date (C3) must be prior to the current date",
                              .RuleDetails = "The Crash Date (C3) must be prior to the current date.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 96, key A69. The same comparison with the current date as A68, applied to Approval
        ' Date DOT14.
        ValidationRule = New ValidationRule With
                             {.RuleID = 96,
                              .SourceRuleID = "A69",
                              .RuleTitle = "The Approval Date (DOT14) must be prior to the current date",
                              .RuleSummary = "The Approval Date (DOT14) must be prior to the current date",
                              .RuleDetails = "The Approval Date (DOT14) must be prior to the current date.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 97, key A70. Shares A55's condition of one motor vehicle and no bicycles. It
        ' excludes Sequence of Events 22 and 23 in any occurrence, where A55 excludes First
        ' Harmful Event 14 and 15.
        ValidationRule = New ValidationRule With
                             {.RuleID = 97,
                              .SourceRuleID = "A70",
                              .RuleTitle = "If CountOfMotorVehicles (DOT65) = 1 and there are no bicycles, then no Sequence of Events (V20) can be 22 (Motor Vehicle in Motion) or 23 (Parked Motor Vehicle)",
                              .RuleSummary = "If CountOfMotorVehicles (DOT65) = 1 and there are no bicycles, then no Sequence of Events (V20) can be 22 (Motor Vehicle in Motion) or 23 (Parked Motor Vehicle)",
                              .RuleDetails = "If CountOfMotorVehicles (DOT65) = 1 and there are no bicycles, then no Sequence of Events (V20) can be 22 (Motor Vehicle in Motion) or 23 (Parked Motor Vehicle).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 98, key A71. The third rule on the same single-vehicle condition: Manner of Impact
        ' C9 must be blank or 88. Since A55 bars C7 = 14 in that case, A4's demand for C9 under C7
        ' = 14 does not arise there.
        ValidationRule = New ValidationRule With
                             {.RuleID = 98,
                              .SourceRuleID = "A71",
                              .RuleTitle = "If CountOfMotorVehicles (DOT65) = 1 and there are no bicycles, then Manner of Impact (C9) must be blank or 88 (Not Applicable)",
                              .RuleSummary = "If CountOfMotorVehicles (DOT65) = 1 and there are no bicycles, then Manner of Impact (C9) must be blank or 88 (Not Applicable)",
                              .RuleDetails = "If CountOfMotorVehicles (DOT65) = 1 and there are no bicycles, then Manner of Impact (C9) must be blank or 88 (Not Applicable).",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 99, key W28. Carries the same title, summary and detail text as A7, but is typed
        ' Warning and enabled. Lookups by "A7" and by "W28" return two different objects.
        ValidationRule = New ValidationRule With
                             {.RuleID = 99,
                              .SourceRuleID = "W28",
                              .RuleTitle = "If the First Harmful Event indicates a crash related to a work zone then values are required for all work zone related fields",
                              .RuleSummary = "If the First Harmful Event indicates a crash related to a work zone then values are required for all work zone related fields",
                              .RuleDetails = "If First Harmful Event (C7) = 17 (Work Zone/Maintenance Equipment) then Work Zone (C19) must = 2 (Yes) and " &
                                             "Work Zone Location (C19), Work Zone Type (C19), Workers Present (C19) and Enforcement Present (C19) are required fields.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 100, key A72. A flag-based exemption: roadway name DOT45 is needed unless
        ' VehicleWasNotOnRoadway is true. A vehicle with that flag set and no name still meets the
        ' text.
        ValidationRule = New ValidationRule With
                             {.RuleID = 100,
                              .SourceRuleID = "A72",
                              .RuleTitle = "NameOfRoadwayOnWhichVehicleWasTraveling (DOT45) must be included unless VehicleWasNotOnRoadway is true",
                              .RuleSummary = "NameOfRoadwayOnWhichVehicleWasTraveling (DOT45) must be included unless VehicleWasNotOnRoadway is true",
                              .RuleDetails = "NameOfRoadwayOnWhichVehicleWasTraveling (DOT45) must be included unless VehicleWasNotOnRoadway is true.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 101, key A73. First of four rules, A73 to A76, each requiring one work zone detail
        ' when C19 is yes; both blank and 88 fail. Together they cover the fields listed in A7 and
        ' W28, one field per rule.
        ValidationRule = New ValidationRule With
                             {.RuleID = 101,
                              .SourceRuleID = "A73",
                              .RuleTitle = "If IsCrashRelatedToAWorkZone (C19) = yes, then LocationOfCrashRelativeToWorkZone cannot be blank or 88",
                              .RuleSummary = "If IsCrashRelatedToAWorkZone (C19) = yes, then LocationOfCrashRelativeToWorkZone cannot be blank or 88",
                              .RuleDetails = "If IsCrashRelatedToAWorkZone (C19) = yes, then LocationOfCrashRelativeToWorkZone cannot be blank or 88.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 102, key A74. Type of work zone, under the same C19 = yes condition.
        ValidationRule = New ValidationRule With
                             {.RuleID = 102,
                              .SourceRuleID = "A74",
                              .RuleTitle = "If IsCrashRelatedToAWorkZone (C19) = yes, then TypeOfWorkZone cannot be blank or 88",
                              .RuleSummary = "If IsCrashRelatedToAWorkZone (C19) = yes, then TypeOfWorkZone cannot be blank or 88",
                              .RuleDetails = "If IsCrashRelatedToAWorkZone (C19) = yes, then TypeOfWorkZone cannot be blank or 88.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 103, key A75. Worker presence: a C19 of yes with WorkerPresence 88 is named here as
        ' unacceptable.
        ValidationRule = New ValidationRule With
                             {.RuleID = 103,
                              .SourceRuleID = "A75",
                              .RuleTitle = "If IsCrashRelatedToAWorkZone (C19) = yes, then WorkerPresence cannot be blank or 88",
                              .RuleSummary = "If IsCrashRelatedToAWorkZone (C19) = yes, then WorkerPresence cannot be blank or 88",
                              .RuleDetails = "If IsCrashRelatedToAWorkZone (C19) = yes, then WorkerPresence cannot be blank or 88.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 104, key A76. Law enforcement presence, the last of the four rules conditioned on
        ' C19 being yes.
        ValidationRule = New ValidationRule With
                             {.RuleID = 104,
                              .SourceRuleID = "A76",
                              .RuleTitle = "If IsCrashRelatedToAWorkZone (C19) = yes, then LawEnforcementPresence cannot be blank or 88",
                              .RuleSummary = "If IsCrashRelatedToAWorkZone (C19) = yes, then LawEnforcementPresence cannot be blank or 88",
                              .RuleDetails = "If IsCrashRelatedToAWorkZone (C19) = yes, then LawEnforcementPresence cannot be blank or 88.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 105, key A77. Every vehicle except a bicycle must carry a body type. A bicycle with
        ' no body type meets the text.
        ValidationRule = New ValidationRule With
                             {.RuleID = 105,
                              .SourceRuleID = "A77",
                              .RuleTitle = "If the vehicle is not a bicycle, then VehicleBodyType (V18) must be indicated",
                              .RuleSummary = "If the vehicle is not a bicycle, then VehicleBodyType (V18) must be indicated",
                              .RuleDetails = "If the vehicle is not a bicycle, then VehicleBodyType (V18) must be indicated.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 106, key A78. Opens the series A78 to A84, all conditioned on P4 being driver or
        ' passenger. Either of the two seating fields satisfies it, so a bus seating position with
        ' no non-bus position is acceptable.
        ValidationRule = New ValidationRule With
                             {.RuleID = 106,
                              .SourceRuleID = "A78",
                              .RuleTitle = "If PersonType (P4) is driver or passenger, then either NonBusSeatingPosition or BusSeatingPosition (P7) is required",
                              .RuleSummary = "If PersonType (P4) is driver or passenger, then either NonBusSeatingPosition or BusSeatingPosition (P7) is required",
                              .RuleDetails = "If PersonType (P4) is driver or passenger, then either NonBusSeatingPosition or BusSeatingPosition (P7) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 107, key A79. Restraint System P8 is required for drivers and passengers. Which
        ' values fit is constrained separately by A18, A34, A36 and A37.
        ValidationRule = New ValidationRule With
                             {.RuleID = 107,
                              .SourceRuleID = "A79",
                              .RuleTitle = "If PersonType (P4) is driver or passenger, then RestraintSystem (P8) is required",
                              .RuleSummary = "If PersonType (P4) is driver or passenger, then RestraintSystem (P8) is required",
                              .RuleDetails = "If PersonType (P4) is driver or passenger, then RestraintSystem (P8) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 108, key A80. Helmet use is required for every driver and passenger, not only for
        ' the body types A18 names.
        ValidationRule = New ValidationRule With
                             {.RuleID = 108,
                              .SourceRuleID = "A80",
                              .RuleTitle = "If PersonType (P4) is driver or passenger, then HelmetUse (P8) is required",
                              .RuleSummary = "If PersonType (P4) is driver or passenger, then HelmetUse (P8) is required",
                              .RuleDetails = "If PersonType (P4) is driver or passenger, then HelmetUse (P8) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 109, key A81. Injury Status P5, the field that A13 to A15 and A31 to A33 compare
        ' with crash severity.
        ValidationRule = New ValidationRule With
                             {.RuleID = 109,
                              .SourceRuleID = "A81",
                              .RuleTitle = "If PersonType (P4) is driver or passenger, then InjuryStatus (P5) is required",
                              .RuleSummary = "If PersonType (P4) is driver or passenger, then InjuryStatus (P5) is required",
                              .RuleDetails = "If PersonType (P4) is driver or passenger, then InjuryStatus (P5) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 110, key A82. Transport to the first medical facility, P28, for drivers and
        ' passengers.
        ValidationRule = New ValidationRule With
                             {.RuleID = 110,
                              .SourceRuleID = "A82",
                              .RuleTitle = "If PersonType (P4) is driver or passenger, then TransportedToFirstMedicalFacilityBy (P28) is required",
                              .RuleSummary = "If PersonType (P4) is driver or passenger, then TransportedToFirstMedicalFacilityBy (P28) is required",
                              .RuleDetails = "If PersonType (P4) is driver or passenger, then TransportedToFirstMedicalFacilityBy (P28) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 111, key A83, disabled. Ejection status P10, which A38 still reads when a value is
        ' present.
        ValidationRule = New ValidationRule With
                             {.RuleID = 111,
                              .SourceRuleID = "A83",
                              .RuleTitle = "If PersonType (P4) is driver or passenger, then EjectionStatus (P10) is required",
                              .RuleSummary = "If PersonType (P4) is driver or passenger, then EjectionStatus (P10) is required",
                              .RuleDetails = "If PersonType (P4) is driver or passenger, then EjectionStatus (P10) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ' Key A83. Being disabled changes neither its position, 111, nor its key lookup.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 112, key A84, disabled. Airbag deployment P9, the field A19 requires to be 88 for
        ' certain body types.
        ValidationRule = New ValidationRule With
                             {.RuleID = 112,
                              .SourceRuleID = "A84",
                              .RuleTitle = "If PersonType (P4) is driver or passenger, then AirbagDeployment (P9) is required",
                              .RuleSummary = "If PersonType (P4) is driver or passenger, then AirbagDeployment (P9) is required",
                              .RuleDetails = "If PersonType (P4) is driver or passenger, then AirbagDeployment (P9) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 113, key A85. The condition switches to driver or non-motorist, so passengers are
        ' outside A85 to A90. A passenger with no P17 is not covered by this rule.
        ValidationRule = New ValidationRule With
                             {.RuleID = 113,
                              .SourceRuleID = "A85",
                              .RuleTitle = "If PersonType (P4) is driver or non-motorist, then ConditionOfPersonAtTimeOfCrash (P17) is required",
                              .RuleSummary = "If PersonType (P4) is driver or non-motorist, then ConditionOfPersonAtTimeOfCrash (P17) is required",
                              .RuleDetails = "If PersonType (P4) is driver or non-motorist, then ConditionOfPersonAtTimeOfCrash (P17) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 114, key A86. Officer action DOT24, under the driver-or-non-motorist condition.
        ValidationRule = New ValidationRule With
                             {.RuleID = 114,
                              .SourceRuleID = "A86",
                              .RuleTitle = "If PersonType (P4) is driver or non-motorist, then ActionTakenByOfficer (DOT24) is required",
                              .RuleSummary = "If PersonType (P4) is driver or non-motorist, then ActionTakenByOfficer (DOT24) is required",
                              .RuleDetails = "If PersonType (P4) is driver or non-motorist, then ActionTakenByOfficer (DOT24) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 115, key A87. Alcohol test status P19. A42 and A43 govern how it combines with the
        ' test type.
        ValidationRule = New ValidationRule With
                             {.RuleID = 115,
                              .SourceRuleID = "A87",
                              .RuleTitle = "If PersonType (P4) is driver or non-motorist, then AlcoholTestStatus (P19) is required",
                              .RuleSummary = "If PersonType (P4) is driver or non-motorist, then AlcoholTestStatus (P19) is required",
                              .RuleDetails = "If PersonType (P4) is driver or non-motorist, then AlcoholTestStatus (P19) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 116, key A88. Requires the type of alcohol test whatever the status. Read with A43,
        ' a type other than 88 needs status 2 or 3, so a person with status 1 would carry a type
        ' of 88.
        ValidationRule = New ValidationRule With
                             {.RuleID = 116,
                              .SourceRuleID = "A88",
                              .RuleTitle = "If PersonType (P4) is driver or non-motorist, then TypeOfAlcoholTest (P19) is required",
                              .RuleSummary = "If PersonType (P4) is driver or non-motorist, then TypeOfAlcoholTest (P19) is required",
                              .RuleDetails = "If PersonType (P4) is driver or non-motorist, then TypeOfAlcoholTest (P19) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 117, key A89. Drug test status P21, under the same condition.
        ValidationRule = New ValidationRule With
                             {.RuleID = 117,
                              .SourceRuleID = "A89",
                              .RuleTitle = "If PersonType (P4) is driver or non-motorist, then DrugTestStatus (P21) is required",
                              .RuleSummary = "If PersonType (P4) is driver or non-motorist, then DrugTestStatus (P21) is required",
                              .RuleDetails = "If PersonType (P4) is driver or non-motorist, then DrugTestStatus (P21) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 118, key A90. Type of drug test, to be read together with A45 on how type and
        ' status combine.
        ValidationRule = New ValidationRule With
                             {.RuleID = 118,
                              .SourceRuleID = "A90",
                              .RuleTitle = "If PersonType (P4) is driver or non-motorist, then TypeOfDrugTest (P21) is required",
                              .RuleSummary = "If PersonType (P4) is driver or non-motorist, then TypeOfDrugTest (P21) is required",
                              .RuleDetails = "If PersonType (P4) is driver or non-motorist, then TypeOfDrugTest (P21) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 119, key A91, disabled. A91 to A95 are all disabled and all concern license data
        ' for drivers only.
        ValidationRule = New ValidationRule With
                             {.RuleID = 119,
                              .SourceRuleID = "A91",
                              .RuleTitle = "If PersonType (P4) is driver, then DriversLicenseIssuedBy (DOT23) is required",
                              .RuleSummary = "If PersonType (P4) is driver, then DriversLicenseIssuedBy (DOT23) is required",
                              .RuleDetails = "If PersonType (P4) is driver, then DriversLicenseIssuedBy (DOT23) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ' Key A91, position 119.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 120, key A92, disabled. License number, P12.
        ValidationRule = New ValidationRule With
                             {.RuleID = 120,
                              .SourceRuleID = "A92",
                              .RuleTitle = "If PersonType (P4) is driver, then LicenseNumber (P12) is required",
                              .RuleSummary = "If PersonType (P4) is driver, then LicenseNumber (P12) is required",
                              .RuleDetails = "If PersonType (P4) is driver, then LicenseNumber (P12) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 121, key A93, disabled. License class, also cited as P12.
        ValidationRule = New ValidationRule With
                             {.RuleID = 121,
                              .SourceRuleID = "A93",
                              .RuleTitle = "If PersonType (P4) is driver, then License Class (P12) is required",
                              .RuleSummary = "If PersonType (P4) is driver, then License Class (P12) is required",
                              .RuleDetails = "If PersonType (P4) is driver, then License Class (P12) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 122, key A94, disabled. Commercial driver license, P12.
        ValidationRule = New ValidationRule With
                             {.RuleID = 122,
                              .SourceRuleID = "A94",
                              .RuleTitle = "If PersonType (P4) is driver, then CommercialDriverLicense (P12) is required",
                              .RuleSummary = "If PersonType (P4) is driver, then CommercialDriverLicense (P12) is required",
                              .RuleDetails = "If PersonType (P4) is driver, then CommercialDriverLicense (P12) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 123, key A95, disabled. Endorsements, P12, the last of the disabled license rules.
        ValidationRule = New ValidationRule With
                             {.RuleID = 123,
                              .SourceRuleID = "A95",
                              .RuleTitle = "If PersonType (P4) is driver, then Endorsements (P12) is required",
                              .RuleSummary = "If PersonType (P4) is driver, then Endorsements (P12) is required",
                              .RuleDetails = "If PersonType (P4) is driver, then Endorsements (P12) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 124, key A96, enabled again. Speeding-related P13 for drivers.
        ValidationRule = New ValidationRule With
                             {.RuleID = 124,
                              .SourceRuleID = "A96",
                              .RuleTitle = "If PersonType (P4) is driver, then SpeedingRelated (P13) is required",
                              .RuleSummary = "If PersonType (P4) is driver, then SpeedingRelated (P13) is required",
                              .RuleDetails = "If PersonType (P4) is driver, then SpeedingRelated (P13) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 125, key A97. Driver actions P14 are required for each driver. A63 adds that they
        ' may not be blank or 88 for all occurrences.
        ValidationRule = New ValidationRule With
                             {.RuleID = 125,
                              .SourceRuleID = "A97",
                              .RuleTitle = "If PersonType (P4) is driver, then DriverActions (P14) is required",
                              .RuleSummary = "If PersonType (P4) is driver, then DriverActions (P14) is required",
                              .RuleDetails = "If PersonType (P4) is driver, then DriverActions (P14) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 126, key A98. Driver distraction, P16.
        ValidationRule = New ValidationRule With
                             {.RuleID = 126,
                              .SourceRuleID = "A98",
                              .RuleTitle = "If PersonType (P4) is driver, then DriverDistractedBy (P16) is required",
                              .RuleSummary = "If PersonType (P4) is driver, then DriverDistractedBy (P16) is required",
                              .RuleDetails = "If PersonType (P4) is driver, then DriverDistractedBy (P16) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 127, key A99. Begins A99 to A104, all conditioned on P4 being a non-motorist.
        ' Drivers and passengers fall outside this group.
        ValidationRule = New ValidationRule With
                             {.RuleID = 127,
                              .SourceRuleID = "A99",
                              .RuleTitle = "If PersonType (P4) is non-motorist, then NonMotoristActionOrCircumstancesPriorToCrash (P23) is required",
                              .RuleSummary = "If PersonType (P4) is non-motorist, then NonMotoristActionOrCircumstancesPriorToCrash (P23) is required",
                              .RuleDetails = "If PersonType (P4) is non-motorist, then NonMotoristActionOrCircumstancesPriorToCrash (P23) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 128, key A100. Three-digit numbers start here. Keys are plain strings, so a string
        ' sort of them would put A100 between A10 and A11, not after A99.
        ValidationRule = New ValidationRule With
                             {.RuleID = 128,
                              .SourceRuleID = "A100",
                              .RuleTitle = "If PersonType (P4) is non-motorist, then ToOrFromSchool (P23) is required",
                              .RuleSummary = "If PersonType (P4) is non-motorist, then ToOrFromSchool (P23) is required",
                              .RuleDetails = "If PersonType (P4) is non-motorist, then ToOrFromSchool (P23) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 129, key A101. P24 at time of crash. A64 covers the same field across its
        ' occurrences.
        ValidationRule = New ValidationRule With
                             {.RuleID = 129,
                              .SourceRuleID = "A101",
                              .RuleTitle = "If PersonType (P4) is non-motorist, then NonMotoristActionOrCircumstancesAtTimeOfCrash (P24) is required",
                              .RuleSummary = "If PersonType (P4) is non-motorist, then NonMotoristActionOrCircumstancesAtTimeOfCrash (P24) is required",
                              .RuleDetails = "If PersonType (P4) is non-motorist, then NonMotoristActionOrCircumstancesAtTimeOfCrash (P24) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)


        ' Rule 130, key A102, disabled. Non-motorist location P25, which also appears in A29's
        ' list for certain P4 values.
        ValidationRule = New ValidationRule With
                             {.RuleID = 130,
                              .SourceRuleID = "A102",
                              .RuleTitle = "If PersonType (P4) is non-motorist, then NonMotoristLocationAtTimeOfCrash (P25) is required",
                              .RuleSummary = "If PersonType (P4) is non-motorist, then NonMotoristLocationAtTimeOfCrash (P25) is required",
                              .RuleDetails = "If PersonType (P4) is non-motorist, then NonMotoristLocationAtTimeOfCrash (P25) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)


        ' Rule 131, key A103, enabled. Non-motorist safety equipment, P26.
        ValidationRule = New ValidationRule With
                             {.RuleID = 131,
                              .SourceRuleID = "A103",
                              .RuleTitle = "If PersonType (P4) is non-motorist, then NonMotoristSafetyEquipment (P26) is required",
                              .RuleSummary = "If PersonType (P4) is non-motorist, then NonMotoristSafetyEquipment (P26) is required",
                              .RuleDetails = "If PersonType (P4) is non-motorist, then NonMotoristSafetyEquipment (P26) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)


        ' Rule 132, key A104, disabled. Non-motorist distraction DOT31. It is the last disabled
        ' rule in add order; every rule added after it is enabled.
        ValidationRule = New ValidationRule With
                             {.RuleID = 132,
                              .SourceRuleID = "A104",
                              .RuleTitle = "If PersonType (P4) is non-motorist, then NonMotoristDistractedBy (DOT31) is required",
                              .RuleSummary = "If PersonType (P4) is non-motorist, then NonMotoristDistractedBy (DOT31) is required",
                              .RuleDetails = "If PersonType (P4) is non-motorist, then NonMotoristDistractedBy (DOT31) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = False}
        ' Key A104, position 132.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 133, key A105. Begins the unconditional requirements, A105 to A115, which each name
        ' a field with no triggering condition. Vehicle action V18 is also the field that A6, A26
        ' and A39 to A41 compare against fixed codes.
        ValidationRule = New ValidationRule With
                             {.RuleID = 133,
                              .SourceRuleID = "A105",
                              .RuleTitle = "VehicleAction (V18) is required",
                              .RuleSummary = "VehicleAction (V18) is required",
                              .RuleDetails = "VehicleAction (V18) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 134, key A106. A106 to A108 each require one subfield of VehicleDamage V19; this
        ' one is the initial contact point.
        ValidationRule = New ValidationRule With
                             {.RuleID = 134,
                              .SourceRuleID = "A106",
                              .RuleTitle = "VehicleDamage (V19) InitialContactPoint is required",
                              .RuleSummary = "VehicleDamage (V19) InitialContactPoint is required",
                              .RuleDetails = "VehicleDamage (V19) InitialContactPoint is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 135, key A107. Damaged areas, the subfield that A27, A28 and A62 also read.
        ValidationRule = New ValidationRule With
                             {.RuleID = 135,
                              .SourceRuleID = "A107",
                              .RuleTitle = "VehicleDamage (V19) DamagedAreas is required",
                              .RuleSummary = "VehicleDamage (V19) DamagedAreas is required",
                              .RuleDetails = "VehicleDamage (V19) DamagedAreas is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 136, key A108. Extent of vehicle damage.
        ValidationRule = New ValidationRule With
                             {.RuleID = 136,
                              .SourceRuleID = "A108",
                              .RuleTitle = "VehicleDamage (V19) ExtentOfVehicleDamage is required",
                              .RuleSummary = "VehicleDamage (V19) ExtentOfVehicleDamage is required",
                              .RuleDetails = "VehicleDamage (V19) ExtentOfVehicleDamage is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 137, key A109. Roadway alignment V16. A110 requires the other V16 subfield.
        ValidationRule = New ValidationRule With
                             {.RuleID = 137,
                              .SourceRuleID = "A109",
                              .RuleTitle = "RoadwayAlignment (V16) is required",
                              .RuleSummary = "RoadwayAlignment (V16) is required",
                              .RuleDetails = "RoadwayAlignment (V16) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 138, key A110. Roadway grade V16.
        ValidationRule = New ValidationRule With
                             {.RuleID = 138,
                              .SourceRuleID = "A110",
                              .RuleTitle = "RoadwayGrade (V16) is required",
                              .RuleSummary = "RoadwayGrade (V16) is required",
                              .RuleDetails = "RoadwayGrade (V16) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 139, key A111. Device type V17 must be present; it is the first half of the type
        ' and status pair that A22 to A25 compare.
        ValidationRule = New ValidationRule With
                             {.RuleID = 139,
                              .SourceRuleID = "A111",
                              .RuleTitle = "TrafficControlDevice (V17) DeviceType is required",
                              .RuleSummary = "TrafficControlDevice (V17) DeviceType is required",
                              .RuleDetails = "TrafficControlDevice (V17) DeviceType is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 140, key A112. Device status V17. With A111, both halves of that pair are required.
        ValidationRule = New ValidationRule With
                             {.RuleID = 140,
                              .SourceRuleID = "A112",
                              .RuleTitle = "TrafficControlDevice (V17) DeviceStatus is required",
                              .RuleSummary = "TrafficControlDevice (V17) DeviceStatus is required",
                              .RuleDetails = "TrafficControlDevice (V17) DeviceStatus is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 141, key A113. Special function V10, one of the three fields A12 accepts as
        ' evidence of a school bus.
        ValidationRule = New ValidationRule With
                             {.RuleID = 141,
                              .SourceRuleID = "A113",
                              .RuleTitle = "SpecialFunctionOfVehicleInOperation (V10) is required",
                              .RuleSummary = "SpecialFunctionOfVehicleInOperation (V10) is required",
                              .RuleDetails = "SpecialFunctionOfVehicleInOperation (V10) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 142, key A114. Emergency vehicle use, V11.
        ValidationRule = New ValidationRule With
                             {.RuleID = 142,
                              .SourceRuleID = "A114",
                              .RuleTitle = "EmergencyVehicleUse (V11) is required",
                              .RuleSummary = "EmergencyVehicleUse (V11) is required",
                              .RuleDetails = "EmergencyVehicleUse (V11) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 143, key A115. IsCrashRelatedToAWorkZone C19 is required; its yes value is what
        ' triggers A73 to A76.
        ValidationRule = New ValidationRule With
                             {.RuleID = 143,
                              .SourceRuleID = "A115",
                              .RuleTitle = "IsCrashRelatedToAWorkZone (C19) is required",
                              .RuleSummary = "IsCrashRelatedToAWorkZone (C19) is required",
                              .RuleDetails = "IsCrashRelatedToAWorkZone (C19) is required.",
                              .RuleType = ValidationRule.RuleTypes.Acceptance,
                              .Enabled = True}
        ' Key A115, position 143.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 144, key A116. Despite the A prefix it is created with RuleTypes.Warning, as is
        ' A117. Code that groups rules by kind has to read RuleType rather than the first letter
        ' of the key.
        ValidationRule = New ValidationRule With
                             {.RuleID = 144,
                              .SourceRuleID = "A116",
                              .RuleTitle = "Carrier name and address are required for a qualifying commercial vehicle crash",
                              .RuleSummary = "Carrier name and address are required for a qualifying commercial vehicle crash",
                              .RuleDetails = "Carrier name and address are required for a qualifying commercial vehicle crash.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)

        ' Rule 145, key A117, the last entry, also a Warning. A person's vehicle unit number must
        ' match the ID of a motor vehicle in the same crash. A person whose unit number matches no
        ' vehicle ID in the crash is the case described.
        ValidationRule = New ValidationRule With
                             {.RuleID = 145,
                              .SourceRuleID = "A117",
                              .RuleTitle = "MotorVehicleUnitNumberOfPerson must be a valid ID of a motor vehicle in the crash",
                              .RuleSummary = "MotorVehicleUnitNumberOfPerson must be a valid ID of a motor vehicle in the crash",
                              .RuleDetails = "MotorVehicleUnitNumberOfPerson must be a valid ID of a motor vehicle in the crash.",
                              .RuleType = ValidationRule.RuleTypes.Warning,
                              .Enabled = True}
        ' All 145 Add calls must succeed before anything is returned. A duplicate key anywhere
        ' above raises an exception, and no partial collection reaches the caller.
        ValidationRules.Add(ValidationRule, ValidationRule.SourceRuleID)
        ' The caller receives a collection whose Count is 145, disabled rules included, ordered so
        ' that Item(n) has RuleID n.
        Return ValidationRules
    End Function

#End Region

End Class
