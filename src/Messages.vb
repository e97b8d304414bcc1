''' <summary>
''' Holds the operator-facing texts as Public strings with English defaults, and LangFileRead can
''' replace them with entries from a language text file. LangFileRead builds the file name from
''' dwLangOpt and opens it into the shared reader OurFileStreamRead. It checks the header format and
''' the version stored in the dsLanguage entry, then calls getvar once per string with that string's
''' entry name. getvar asks getval for the text of the line that carries the name. getval keeps its
''' place in dwLineNo and dwFoundNo, so names read in file order are found by reading forward, and
''' it goes back to the top once when a name lies earlier. Entries that are absent or empty leave
''' the string's current value in place.
''' </summary>
Module Messages
    '####### Language Messages  ########################################
    Public dsLanguage As String = ""
    ''' <summary>
    ''' Each of these strings starts with its English text, and LangFileRead overwrites it with the
    ''' file entry whose name is the quoted string passed to getvar, not the variable itself. A new
    ''' message therefore needs a field here and a matching getvar call in LangFileRead. Without
    ''' that call it always shows the default.
    ''' </summary>
    Public dsLEVEL As String = "LEVEL"
    Public dsGradient As String = "Gradient"
    Public dsBoomOffset As String = "Boom Offset-Capacity Reduced"
    Public dsTravel As String = "Travel-Capacity Reduced"
    Public dsTandem As String = "Tandem"
    Public dsCapacity As String = "Capacity"
    Public dsLIM As String = "LIM"
    Public dsLOAD As String = "LOAD"
    Public dsCant As String = "Cant"
    Public dsSWL As String = "SWL"
    Public dsOK As String = "OK"
    ''' <summary>
    ''' Module field initializers run in textual order, so this copies "OK" from dsOK before any
    ''' translation happens. No getvar call reads into it, so it keeps the English text after
    ''' LangFileRead has changed dsOK.
    ''' </summary>
    Public dsOK_English As String = dsOK
    ''' <summary>
    ''' Has the same default text as dsWallWALL but a separate file entry, so a translation can give
    ''' the two different wording.
    ''' </summary>
    Public dsHiLoOut As String = "|<WALL>|"
    Public dsINOUT As String = "IN/OUT"
    Public dsUnchanged As String = "Unchanged"
    Public dsLOW As String = "LOW"
    Public dsHIGH As String = "HIGH"
    Public dsWallIN As String = ">|IN|<"
    Public dsWallOUT As String = "|<OUT>|"
    Public dsWallWALL As String = "|<WALL>|"
    Public dsHeight As String = "Height"
    Public dsInnerWallON As String = "Inner Wall ON"
    Public dsInnerWallOFF As String = "Inner Wall OFF"
    Public dsIn As String = "In"
    Public dsSLEWLEFT As String = "SLEW LEFT"
    Public dsSLEWRIGHT As String = "SLEW RIGHT"
    Public dsUNSTABLE As String = "UNSTABLE"
    Public dsBP As String = "BP"
    Public dsALP As String = "ALP"
    Public dsQH As String = "QH"
    ''' <summary>
    ''' The leading space survives translation because getvar trims only the end of the file text. A
    ''' translated entry can keep a leading space if the file line has one before the word.
    ''' </summary>
    Public dsTJLP As String = " TJLP"
    Public dsJIBLP As String = " JIBLP"
    Public dsOver As String = "OVER-"
    Public dsRide As String = "RIDE"
    Public dsRidden As String = "RIDDEN"
    Public dsLoggingDigMode As String = "LOGGING DIG MODE"
    Public dsExit As String = "Exit"
    Public dsService As String = "Service"
    Public dsSlewAngleOFF As String = "Slew Angle is OFF"
    Public dsVirtualWall As String = "Virtual Wall"
    Public dsHeightLimitOFF As String = "Height Limit is OFF"
    Public dsStubRelease As String = "Stub Release"
    Public dsAlarmTest As String = "Alarm Test"
    Public dsDigRoadOnly As String = "Dig Road Only"
    ''' <summary>
    ''' The trailing space exists only in the default. getvar for strings strips trailing spaces and
    ''' tabs from the file text, so a translated value ends at its last visible character. The same
    ''' holds for dsSTATUS, dsMORE and dsLegsFound.
    ''' </summary>
    Public dsRESTRICTIONS As String = "RESTRICTIONS "
    Public dsHeightLimitUnavailable As String = "Height Limit Unavailable"
    Public dsWallLimitUnavailable As String = "Wall Limit Unavailable"
    Public dsSwivelOff As String = "as swivel off centre"
    ''' <summary>
    ''' Same default text as dsOffset, but read from its own entry, dsOffsetB, so the two can be
    ''' translated separately.
    ''' </summary>
    Public dsOffsetB As String = "Offset"
    Public dsCalculator As String = "Calculator"
    Public dsTandemOFF As String = "Tandem is OFF"
    Public dsGearRelease As String = "Gear Release"
    Public dsDeployRailGear As String = "Deploy Rail Gear"
    Public dsSTATUS As String = "STATUS "
    Public dsForeBoom As String = "Fore Boom"
    Public dsSlew As String = "Slew"
    Public dsFast As String = "Fast"
    Public dsRight As String = "Right"
    Public dsHeightLimit As String = "Height Limit"
    Public dsLeft As String = "Left"
    Public dsSlewLimit As String = "Slew Limit"
    Public dsRSPressure As String = "RS Pressure"
    Public dsStubBoom As String = "Stub Boom"
    Public dsGrad As String = "Grad"
    Public dsDipper As String = "Dipper"
    Public dsFSPressure As String = "FS Pressure"
    Public dsMORE As String = "MORE "
    Public dsErrorAnalysis As String = "Error Analysis"
    Public dsTest As String = "Test"
    Public dsRGIS As String = "RGIS"
    Public dsOutputs As String = "Outputs"
    Public dsRailGearStatus As String = "Rail Gear Status"
    Public dsInputs As String = "Inputs"
    Public dsRearFixed As String = "Rear/Fixed:"
    Public dsFrontPivot As String = "Front/Pivot:"
    Public dsLiftON As String = "Lift is ON"
    Public dsSlewLimitUnavailable As String = "Slew Limit Unavailable"
    Public dsMODESETTING As String = "MODE SETTING - SOFTWARE VERSION"
    Public dsHeightLimitON As String = "Height Limit is ON"
    Public dsReleasing As String = "Releasing"
    Public dsCWtINOUT As String = "CWt IN/OUT"
    Public dsCWtIN As String = "CWt IN"
    Public dsCWtOUT As String = "CWt OUT"
    Public dsExt As String = "Ext"
    ''' <summary>
    ''' Like dsTJLP, the leading space can be kept in a translation, but a trailing one could not
    ''' be.
    ''' </summary>
    Public dsRet As String = " Ret"
    Public dsOffset As String = "Offset"
    Public dsTelejib As String = "Telejib"
    Public dsJib As String = "Jib"
    Public dsSwivel As String = "Swivel"
    Public dsLift As String = "Lift"
    Public dsLower As String = "Lower"
    Public dsUp As String = "Up"
    Public dsDown As String = "Down"
    Public dsFront As String = "Front"
    Public dsRear As String = "Rear"
    Public dsGearallow As String = "Gear allow"
    Public dsOff As String = "Off"
    Public dsSlewAngleON As String = "Slew Angle is ON"
    Public dsVirtualWallsON As String = "Virtual Walls ON"
    Public dsLeftWallON As String = "Left Wall ON"
    Public dsRightWallON As String = "Right Wall ON"
    Public dsVirtualWallsOFF As String = "Virtual Walls OFF"
    Public dsTandemON As String = "Tandem is ON"
    Public dsTandemRelease As String = "Tandem Release"
    Public dsBadrailgear As String = "Bad rail gear!"
    Public dsNobrakes As String = "No brakes!"
    Public dsStowRailGear As String = "Stow Rail Gear"
    Public dsBlueLightOn As String = "Blue Light On"
    Public dsBlueLightOff As String = "Blue Light Off"
    Public dsRedLightOn As String = "Red Light On"
    Public dsRedLightOff As String = "Red Light Off"
    Public dsWhiteLightOn As String = "White Light On"
    Public dsWhiteLightOff As String = "White Light Off"
    Public dsTippingAlarmOn As String = "Tipping Alarm On"
    Public dsTippingAlarmOff As String = "Tipping Alarm Off"
    Public dsBreakawayOn As String = "Breakaway On"
    Public dsBreakawayOff As String = "Breakaway Off"
    Public dsAmberLEDOn As String = "Amber LED On"
    Public dsAmberLEDOff As String = "Amber LED Off"
    Public dsRedLEDOn As String = "Red LED On"
    Public dsRedLEDOff As String = "Red LED Off"
    Public dsDigRailMode As String = "Dig Rail Mode"
    Public dsDigOFF As String = "Dig is OFF"
    Public dsShort As String = "Short"
    Public dsLong As String = "Long"
    Public dsBrightness As String = "Brightness"
    Public dsDAY As String = "DAY"
    Public dsNIGHT As String = "NIGHT"
    Public dsMinCapacity As String = "Min Capacity:"
    Public dsAxlelock As String = "Axle lock"
    Public dsRoadUse As String = "Road Use"
    Public dsRailUse As String = "Rail Use"
    Public dsTandemlift As String = "Tandem lift"
    Public dsLULUse As String = "LUL Use"
    Public dsShortdipper As String = "Short dipper"
    Public dsUpCantDn As String = "Up–Cant–Dn(t)"
    Public dsMCHgt As String = "M/C Hgt(m)"
    Public dsLOG As String = "LOG"
    Public dsStabiliser As String = "Stabiliser"
    Public dsCapacityCalculator As String = "Capacity Calculator"
    Public dsOutOfReach As String = "Apparently out of reach"
    Public dsNoSupport As String = "Capacity calculator does not support"
    Public dsNoJib As String = "jib/telejib. Exit?"
    Public dsNoCWt As String = "teledipper or moving counterweight. Exit?"
    Public ds4Calculation As String = "for calculation"
    Public dsCWtPosmm As String = "Counter-weight position in mm"
    Public dsExtnPosmm As String = "Extension position in mm"
    Public dsMin As String = "Min"
    Public dsMax As String = "Max"
    Public dsCE As String = "CE"
    Public dsKEYPAD As String = "KEYPAD"
    Public dsPTSUnMatch As String = "PTS codes not matching, both codes again"
    Public dsPTSnot81 As String = "8 digits please, try this one again"
    Public dsPTSnot8 As String = "8 digits please, try again"
    Public dsDriverId As String = "Driver Id"
    Public dsEpasscode As String = "Please enter your passcode"
    Public dsEPTSCode As String = "Please enter your 8 digit PTS code"
    Public dsRePTSCode As String = "Now re-enter your 8 digit PTS code"
    Public dsCSumFail As String = "checksum has failed"
    Public dsNewPass As String = "Call Support +44 0000 000000 for new"
    Public dsDATALOGGED As String = "DATA LOGGED"
    Public dsDATACHANGED As String = "DATA CHANGED"
    Public dsOperateSlow As String = "Operating the machine at speed will overshoot the set limit. Operate at slow speed. Move back from limits."
    Public dsACCEPT As String = "ACCEPT"
    Public dsWarning As String = "Warning"
    Public dsSolenoidsOverridden As String = "Solenoids overridden by Keyswitch. Do not operate this machine to lift loads."
    Public dsNoProtection As String = "There is no protection against exceeding safe heights or radius."
    Public dsNoSlewLimits As String = "No slew limits or virtual wall protection. Axle unlock is manual unprotected ."
    Public dsFaultWithLimit As String = "Fault with wall/height/slew limit"
    Public dsSecsToCut As String = "seconds to motion cut"
    Public dsMoveCWt As String = "If possible please move the counter-weight out to increase capacity when this icon is shown"
    Public dsIndexThruZero As String = "An index through zero slew is required. Finished?"
    Public dsNoBstab As String = "The backwards stability protection is overridden by load/bucket position when this icon is shown. Do not remove load, risk of overturning."
    Public dsPicMisMatch As String = "The Pic and Safety Pic have mismatching versions"
    Public dsSafetyDifferent As String = "The safety system is giving different results and motion has been disabled."
    Public dsNo1Leg As String = "Operation Cancelled: Deployment of 1 stabiliser leg is not allowed!"
    Public ds2LegsNoAdj As String = "Operation Cancelled: 2 legs are not adjacent!"
    Public dsStabLoss As String = "Loss of stabiliser footing! Cancelling Stabiliser mode."
    Public dsfrontleft As String = "front left"
    Public dsfrontright As String = "front right"
    Public dsrearleft As String = "rear left"
    Public dsrearright As String = "rear right"
    Public dsLegsFound As String = "The following legs are sensed as deployed: "
    Public dsAllStabLegsUp As String = "All Stabiliser legs retracted, duty exited"
    Public dsNoMiddle As String = "Fully Extend or Retract the Counterweight"
    Public dsToomuchdata As String = "Too much data to transfer"
    Public dsLeavingTandem As String = "Leaving Tandem mode will increase the lifting capacity and make it unsafe for Tandem operation - are you sure?"
    Public dsJibOn As String = "Jib is attached so working ALO is not allowed"
    Public dsJibOnSlew As String = "Jib is attached so working ALO is not allowed (except with slew limit alone)"
    Public dsJibOff As String = "Jib is removed"
    Public dsDippExt As String = "Working ALO is not allowed without Space Guard"
    ''' <summary>
    ''' Same default text as dsDippExt, with a separate entry that a translation may word
    ''' differently.
    ''' </summary>
    Public dsDippExtSlew As String = "Working ALO is not allowed without Space Guard"
    Public dsBeyond As String = "BEYOND LIMIT!"
    Public dsErrorCuts As String = "Error with limit set - motion has been disabled"
    Public dsSystemError As String = "SYSTEM ERROR!"
    Public dsMismatchError As String = "MISMATCH ERROR!"
    Public dsOverride As String = "OVERRIDE"
    Public dsRailGear4Way As String = "WARNING - Rail Gear option has been updated to UC 4-way."
    Public dsSafetyRelayFailureOn As String = "Safety Relay ON; should be OFF!"
    Public dsSafetyRelayFailureOff As String = "Safety Relay OFF; should be ON!"
    Public dsSystemFailure As String = "SYSTEM FAILURE!"
    Public dsdetected As String = "detected"
    Public dsNofile As String = "No file"
    Public dstoread As String = "to read"
    Public dsCode As String = "Code"
    Public dsSDFilling As String = "SD card is filling up. Trace log data offload is required"
    Public dsLogfileRemoved As String = "SD card full, oldest Trace log file removed"
    Public dsNotraces As String = "Storage card traces not found"
    Public dsNocard As String = "Storage card not found"
    Public dsTurnOffSlew As String = "Turn off slew limit, are you sure?"
    Public dsEnterSlew As String = "Enter slew limits select Yes"
    Public dsCWLarge As String = "CW Limit too large Re Enter"
    Public dsCCWLarge As String = "CCW Limit too large Re Enter"
    Public dsSlewCW As String = "Slew >> CLOCKWISE >> limit and Set"
    Public dsSlewCCW As String = "Slew << ANTICLOCKWISE << limit and Set"
    Public dsNoCab As String = "Turning inner wall off no longer protects the CAB"
    Public dsHeightOff As String = "Turn off height limit, are you sure?"
    Public dsHeightYes As String = "Enter Height select Yes"
    Public dsHeightLarge As String = "Height Limit Too Large Re Enter"
    Public dsMaxHeight As String = "Move Excavator To MAX Height limit"
    Public dsNoTandem As String = "Cannot have tandem mode with dig mode"
    Public dsTandemPair As String = "Tandem pairing - Yes"
    Public dsIss6 As String = "Issue 6 requires version 2 uc box"
    Public dsVers6 As String = "Requires version 6 or newer display"
    Public dsTransFail As String = "Transfer data checksum fail"
    Public dsBadMCU As String = "MCU detected, Issue 7+ requires modular hardware"
    Public ds69P As String = "Issue 8+ requires display firmware 6.9+"
    Public ds3P As String = "Issue 8+ requires safety mod2 3+"
    Public dsPressOK As String = "Press OK to terminate buzzer"
    Public dsEnterLeft As String = "Enter Left Wall select Yes"
    Public dsWalldistleft As String = "Wall distance left in Meters"
    Public dsLeftOut As String = "Left Wall Limit Out of range Re Enter"
    Public dsMoveLeft As String = "Move To Left Wall and Set Limit"
    Public dsNotFurthest As String = "Cannot acquire wall as pin is not furthest point"
    Public dsEnterRight As String = "Enter Right Wall select Yes"
    Public dsWalldistright As String = "Wall distance right in Meters"
    Public dsRightOut As String = "Right Wall Limit Out of range Re Enter"
    Public dsMoveRight As String = "Move To Right Wall and Set Limit"
    Public dsTurnOffWall As String = "Turn off wall limit, are you sure?"
    Public dsWallTooClose As String = "Wall too close to turret"
    Public dsPasstoTest As String = "Password to test"
    Public dsCWDeg As String = "CW Limit in degrees"
    Public dsCCWDeg As String = "CCW Limit in degrees"
    Public dsHeightM As String = "Height in Meters"
    Public dsToDel As String = "to delete "
    Public dsFileDel As String = " File Deleted"
    ''' <summary>
    ''' Same default text as dsIndexThruZero but a separate entry; changing one translation leaves
    ''' the other as it is.
    ''' </summary>
    Public dsIndThruZero As String = "An index through zero slew is required. Finished?"
    Public dsQHRad As String = "QH is assumed horizontal in front of bucket pin, but with lift at"
    Public dsQHHor As String = "Lift only with quick hitch horizontal and in front of bucket pin"
    Public dsNoLogView As String = "Cannot view log file"
    Public dsHeightCancel As String = "Swivel off centre, height limit cancelled"
    Public dsLongDip As String = "New long(normal) dipper option detected"
    Public dsShortDip As String = "New short(jib) dipper option detected"
    Public dsStubOk As String = "Stub down is already allowed!"
    Public dsLimitsDisabled As String = "Tracks Not Retracted, All limits will be disabled"
    Public dsTracksMismatch As String = "Tracks Mismatch:  Tracks Must be Fully Retracted or Extended In Rail Duty"
    Public dsTracksMismatchCancelWallsSlewLimit As String = "Tracks Out Or Mismatch:  Cancelling Walls and Slew Limit"
    Public dsRoadRailDutyChangeWarn As String = "Attempted Road Rail Duty Change with LOH too high"
    Public dsStopMarginExceedsSlewLimitsWarn As String = "Slew Limits within Stop Margins"
    Public dsWrongCANspeedForSensors As String = "Sig Quest sensors require CAN bus 100K"
    Public dsSQSensorNotFitted As String = "Sig Quest sensor not fitted"
    Public dsAngleSensorsFault As String = "Can not read stub boom angle sensor"
    Public dsDipperAngleSensorsFault As String = "Can not read dipper angle sensor"
    Public dsLOHModeChangeWarn As String = "Reduce load to change lift points"
    Public dsIncompatibleModule2 As String = "The version of Module 2 must be 5.6 or greater"
    Public dsModule3NotSupported As String = "Module 3 dual output not supported"
    Public dsSpecialBoomsNotSupported As String = "Special booms not supported"
    Public dsOnlyTiltSensorsAreSupported As String = "Only tilt sensors are supported"
    Public dsLeg1 As String = "This indicator is not certified to work"
    Public dsLeg2 As String = "under OLE when in Height Limit."
    Public dsLeg3 As String = "This indicator is not certified to work under OLE or ALO"
    Public dsLeg4 As String = "when in Wall Limit. For working on ALO use Slew Limit."
    Public dsLeg5 As String = "This indicator is certified to work"
    Public dsLeg6 As String = "on ALO but not OLE when in Slew Limit."
    Public dsOLE As String = "OLE"
    Public dsLeg7 As String = " limit can be exceeded if operating at speed."
    Public dsLeg8 As String = "under OLE or on ALO."
    Public dsLeg9 As String = "Limits can be exceeded if operating at speed."
    ''' <summary>
    ''' The default can contain an apostrophe, but a translated value cannot. getval treats the
    ''' first apostrophe on a line as the start of the trailing name part, so the value ends just
    ''' before it.
    ''' </summary>
    Public dsLeg10 As String = "It is the operator's responsibility to allow for"
    Public dsLeg11 As String = "attachments and load."
    Public dsLeg12 As String = "under OLE but not on ALO when in Height Limit."
    Public dsLeg13 As String = "This indicator is not certified to work on ALO"
    ''' <summary>
    ''' Same default text as dsLeg4, read from its own entry.
    ''' </summary>
    Public dsLeg14 As String = "when in Wall Limit. For working on ALO use Slew Limit."
    Public dsLeg15 As String = "on OLE but not ALO when in Slew Limit."
    Public dsALO As String = "ALO"
    Public dsThis As String = "This"
    Public dsRadius As String = "Radius"
    Public dsExtn As String = "Extn"
    Public dsCWt As String = "CWt"
    Public dsBar As String = "Bar"
    Public dsPassword As String = "Password"
    Public dsOut As String = "Out"
    Public dsCancel As String = "Cancel"
    ''' <summary>
    ''' Copied from dsCancel at initialization and never read from the file, so it stays English
    ''' after dsCancel is translated.
    ''' </summary>
    Public dsCancel_English As String = dsCancel
    Public dsYES As String = "YES"
    ''' <summary>
    ''' Same pattern as dsOK_English: it keeps the English "YES" while dsYES takes the translation.
    ''' </summary>
    Public dsYES_English As String = dsYES
    Public dsNO As String = "NO"
    ''' <summary>
    ''' Same pattern: it keeps the English "NO" while dsNO may be replaced from the file.
    ''' </summary>
    Public dsNO_English As String = dsNO
    Public dsWALLS As String = "WALLS:"
    Public dsBoth As String = "Both"
    Public dsVIRTUALWALLS As String = "VIRTUAL WALLS"

    '###### ALARMS #################################################
    Public dsI1 As String = "I1 Counter-wt intermediate!"
    ''' <summary>
    ''' The trailing spaces belong only to the default; a translated entry loses them in getvar's
    ''' TrimEnd.
    ''' </summary>
    Public dsI2 As String = "I2 500kg margin applied  "
    Public dsI3 As String = "I3 Stub upper limit!"
    Public dsI4 As String = "I4 Stabilisers not stowed (drive cut)"
    Public dsI5 As String = "I5 Engine off!"
    Public dsI6 As String = "I6 Rail gear switch!"
    Public dsI7 As String = "I7 Bad rail gear!"
    Public dsI8 As String = "I8 1 stabiliser leg! Redeploy"
    Public dsI9 As String = "I9 Legs, not adjacent! Redeploy"
    Public dsI10 As String = "I10 Deploying legs"
    Public dsI11 As String = "I11 Inline to lift legs!"
    Public dsI12 As String = "I12 No pairing found!"
    Public dsI13 As String = "I13 Emergency stop!"
    Public dsI14 As String = "I14 Air brakes! (drive cut)"
    Public dsI15 As String = "I15 Menu test tab for screen brightness"
    Public dsI16 As String = "I16 Bad counter-wt switches!"
    Public dsI17 As String = "I17 Dipper extended with jib"
    Public dsI18 As String = "I18 Trailer breakaway!"
    Public dsI19 As String = "I19 Tracks In/Out mismatch!"
    Public dsI20 As String = "I20 LOH too high to change Stab duty!"
    Public dsI21 As String = "I21 LOH too high to change Rd/Rl duty!"
    Public dsI23 As String = "I23 Attachment Pressure comms"
    Public dsI24 As String = "I24 Stub lower limit!"
    Public dsI25 As String = "I25 Dipper upper limit!"
    Public dsI26 As String = "I26 Dipper lower limit!"
    Public dsI27 As String = "I27 Winch jammed!"
    Public dsI28 As String = "I28 Slowing!"
    Public dsI29 As String = "I29 Ram Cyl. force too high!"
    Public dsI30 As String = "I30 Teleboom limit!"
    Public dsI31 As String = "I31 Ram Cyl. force over 110%!"
    Public dsI32 As String = "I32 Stabiliser footing lost! Redeploy"
    Public dsI33 As String = "I33 Stabiliser legs still down"
    Public dsI34 As String = "I34 LOH Too high (drive cut)"
    '###### ERRORS #################################################
    Public dsNoErrors As String = "No Errors"
    Public dsE1 As String = "E1 Stabiliser footing lost! Redeploy"
    Public dsE2 As String = "E2 Offset boom not straight!"
    Public dsE3 As String = "E3 Slew not straight!"
    Public dsE4 As String = "E4 Axles not locked!"
    Public dsE5 As String = "E5 Counterweight mismatch!"
    Public dsE6 As String = "E6 Backwards stability!"
    Public dsE7 As String = "E7 Bad tandem checksum!"
    Public dsE8 As String = "E8 Dipper mismatch!"
    Public dsE9 As String = "E9 Fore-boom mismatch!"
    Public dsE10 As String = "E10 Pre-boom mismatch!"
    Public dsE11 As String = "E11 Height mismatch!"
    Public dsE12 As String = "E12 Radius mismatch!"
    Public dsE13 As String = "E13 Slew mismatch!"
    Public dsE14 As String = "E14 Safety mismatch!"
    Public dsE15 As String = "E15 Mismatched safety!"
    Public dsE16 As String = "E16 Safety Board lost!"
    Public dsE18 As String = "E18 Bad zigbee data!"
    Public dsE19 As String = "E19 Tandem mismatch!"
    Public dsE20 As String = "E20 Slew left into limit!"
    Public dsE21 As String = "E21 Slew right into limit!"
    Public dsE22 As String = "E22 Offset mismatch!"
    Public dsE27 As String = "E27 RS dual over pressure!"
    Public dsE28 As String = "E28 RS dual pressure mismatch!"
    Public dsE29 As String = "E29 RS dual pressure over 20mA!"
    Public dsE30 As String = "E30 RS dual press sensor below 4mA!"
    Public dsE31 As String = "E31 RS dual press sensor 0!"
    Public dsE32 As String = "E32 RS dual press sensor 1023!"
    Public dsE33 As String = "E33 RS over pressure!"
    Public dsE34 As String = "E34 RS 20mA press sensor over 20mA!"
    Public dsE35 As String = "E35 RS press sensor below 4mA!"
    Public dsE36 As String = "E36 RS press sensor 0!"
    Public dsE37 As String = "E37 RS dual press sensor 1023!"
    Public dsE38 As String = "E38 FS dual pressure over 20mA!"
    Public dsE39 As String = "E39 FS dual press sensor below 4mA!"
    Public dsE40 As String = "E40 FS dual press sensor 1023!"
    Public dsE41 As String = "E41 FS dual press sensor 0!"
    Public dsE42 As String = "E42 FS dual pressure mismatch!"
    Public dsE43 As String = "E43 FS dual low pressure!"
    Public dsE44 As String = "E44 FS dual over pressure!"
    Public dsE45 As String = "E45 FS 20mA press sensor over 20mA!"
    Public dsE46 As String = "E46 FS press sensor below 4mA!"
    Public dsE47 As String = "E47 FS press sensor 1023!"
    Public dsE48 As String = "E48 FS press sensor 0!"
    Public dsE49 As String = "E49 FS low pressure!"
    Public dsE50 As String = "E50 FS over pressure!"
    Public dsE52 As String = "E52 1st cwt reeler out of range!"
    Public dsE54 As String = "E54 2nd cwt reeler out of range!"
    Public dsE56 As String = "E56 Extn reeler out of range!"
    Public dsE57 As String = "E57 Boom Ang out of range!"
    Public dsE60 As String = "E60 MOD3 Op 9-16 fault!"
    Public dsE61 As String = "E61 MOD3 Op 1-8 fault!"
    Public dsE62 As String = "E62 MOD3 Op 9-16 connection!"
    Public dsE63 As String = "E63 MOD3 Op 1-8 connection!"
    Public dsE65 As String = "E65 MOD1 Op 9-16 fault!"
    Public dsE66 As String = "E66 MOD1 Op 1-8 fault!"
    Public dsE67 As String = "E67 MOD1 Op 9-16 no power!"
    Public dsE68 As String = "E68 MOD1 Op 9-16 connection!"
    Public dsE69 As String = "E69 MOD1 Op 1-8 no power!"
    Public dsE70 As String = "E70 MOD1 Op 1-8 connection!"
    Public dsE71 As String = "E71 MOD1 Comms!"
    Public dsE72 As String = "E72 MOD2 Comms!"
    Public dsE73 As String = "E73 MOD3 Comms!"
    Public dsE75 As String = "E75 MOD5 Comms!"
    Public dsE76 As String = "E76 MOD6 Comms!"
    Public dsE77 As String = "E77 MOD9 Comms!"
    Public dsE78 As String = "E78 MOD11 Comms!"
    Public dsE79 As String = "E79 MOD13 Comms!"
    Public dsE82 As String = "E82 Safety offset #8 Errors!"
    Public dsE83 As String = "E83 Safety dipper #7 Errors!"
    Public dsE84 As String = "E84 Safety fore #6 Errors!"
    ''' <summary>
    ''' The trailing space in the default is lost if this entry is translated.
    ''' </summary>
    Public dsE85 As String = "E85 Safety stub #5 Errors! "
    Public dsE86 As String = "E86 Offset #4 Errors!"
    Public dsE87 As String = "E87 Dipper #3 Errors!"
    Public dsE88 As String = "E88 Fore #2 Errors!"
    Public dsE89 As String = "E89 Stub #1 Errors! "
    Public dsE90 As String = "E90 Encoder Sensor Comms!"
    Public dsE91 As String = "E91 RS Press Sensor Comms!"
    Public dsE92 As String = "E92 Safety offset #8 Comms!"
    Public dsE93 As String = "E93 Safety dipper #7 Comms!"
    Public dsE94 As String = "E94 Safety fore #6 Comms!"
    Public dsE95 As String = "E95 Safety stub #5 Comms!"
    Public dsE96 As String = "E96 Offset #4 Comms!"
    Public dsE97 As String = "E97 Dipper #3 Comms!"
    Public dsE98 As String = "E98 Fore #2 Comms!"
    Public dsE99 As String = "E99 Stub #1 Comms!"
    Public dsE100 As String = "E100 Dipper Sensor #3 Comms!"
    Public dsE101 As String = "E101 Fore Sensor Comms!"
    Public dsE102 As String = "E102 Stub #1 Sensor Comms!"
    Public dsE103 As String = "E103 Counterweight Sensor Comms!"
    Public dsE104 As String = "E104 Jib/ Telejib Sensor Comms!"
    Public dsE105 As String = "E105 Unlock feedback mismatch!"
    Public dsE106 As String = "E106 PLC Comms lost x5!"
    Public dsE107 As String = "E107 Under Carriage Comms!"
    Public dsE108 As String = "E108 Display 6.8+ needed!"
    Public dsE109 As String = "E109 U/C dual CG mismatch!"
    Public dsE110 As String = "E110 U/C dual CG safety comms!"
    Public dsE111 As String = "E111 No serial/CAN comms!"
    Public dsE112 As String = "E112 No tandem comms!"
    Public dsE113 As String = "E113 No zigbee comms!"
    Public dsE114 As String = "E114 No safety comms!"
    Public dsE115 As String = "E115 CANT not rated"
    Public dsE116 As String = "E116 Trailer breakaway!"
    Public dsE117 As String = "E117 MOD2 Op 9-16 fault!"
    Public dsE118 As String = "E118 MOD2 Op 1-8 fault!"
    Public dsE119 As String = "E119 MOD2 Op 9-16 no power!"
    Public dsE120 As String = "E120 MOD2 Op 9-16 connection!"
    Public dsE121 As String = "E121 MOD2 Op 1-8 no power!"
    Public dsE122 As String = "E122 MOD2 Op 1-8 connection!"
    Public dsE123 As String = "E123 Date too early!"
    Public dsE124 As String = "E124 Dipper Reeler Comms!"
    Public dsE125 As String = "E125 Dipper Switch Comms!"
    Public dsE126 As String = "E126 Extn switch out of range!"
    Public dsE127 As String = "E127 Dipper reeler/switch mismatch!"
    Public dsE128 As String = "E128 Dual swivel fault!"
    Public dsE129 As String = "E129 Attachment press sensor 1023!"
    Public dsE130 As String = "E130 Attachment press sensor 0!"
    Public dsE131 As String = "E131 Attachment low pressure!"
    Public dsE132 As String = "E132 Attachment over pressure!"
    Public dsE133 As String = "E133 Cant/Grad Too steep!"
    Public dsE140 As String = "E140 Dipper lower limit!"
    Public dsE141 As String = "E141 Dual Input Winch Disconnected!"
    Public dsE142 As String = "E142 Dual Input Winch Short!"
    '###### EXPLETIVES #############################################
    Public dsE200 As String = "E200 Extending NotExtending!"
    Public dsE201 As String = "E201 Extending Retracting!"
    Public dsE202 As String = "E202 Extended NotExtended!"
    Public dsE203 As String = "E203 Extended Retracted!"
    Public dsE210 As String = "E210 Retracting NotRetracting!"
    Public dsE211 As String = "E211 Retracting Extending!"
    Public dsE212 As String = "E212 Retracted NotRetracted!"
    Public dsE213 As String = "E213 Retracted Extended!"
    Public dsE220 As String = "E220 Stationary Extending!"
    Public dsE221 As String = "E221 Stationary Retracting!"
    Public dsE222 As String = "E222 Stationary Extended!"
    Public dsE223 As String = "E223 Stationary Retracted!"
    Public dsE230 As String = "E230 Sensor Unserviceable"
    Public dsE231 As String = "E231 PIC Timed Out CAN"
    Public dsE232 As String = "E232 Ext. Sens. Disconnected"
    Public dsE233 As String = "E233 Ext.Prox Fault1"
    Public dsE234 As String = "E234 Ext.Prox Fault2"
    Public dsE235 As String = "E235 Ext.Press Fault1"
    Public dsE236 As String = "E236 Ext.Press Fault2"
    Public dsE237 As String = "E237 Ret.Press Fault1"
    Public dsE238 As String = "E238 Ret.Press Fault2"
    '#### ISS 7 ############################
    Public dsConnection As String = "connection!"
    Public dsOp As String = "Op"
    '########## SNCF ###################################
    Public dsSNCFSlewLimits As String = "Select the required slew limit range below"
    Public dsSNCFHeightLimits As String = "Select the required height limit below"
    '########## SAFETY LOAD ############################
    Public dsSafetySystemOk As String = "Safety System OK"
    Public dsSafetySystemCheck1 As String = "Safety System Check"
    Public dsSafetySystemCheck2 As String = "Checking Safety System In:"
    '###################################################
    Sub LangFileRead(Optional ByVal LangOnly As Integer = 0)
        'Read Language Translation File Outside System
        dwForeign = 0       ' Default to English
        ' When LangOnly is 1, only the header and the dsLanguage entry are read. Any other value
        ' also reads every message string. Only dwForeign and dsLanguage are reset; the other
        ' strings keep whatever they hold. After an earlier translated read they stay translated
        ' until a later read overwrites them.
        dsLanguage = ""     ' Clear while parsing
        'Read "Messages" file and start parsing lines...
        ' If english, then no file to read so return with translations at default
        If dwLangOpt = 0 Then
            Return
        End If
        ' Any exception raised while looking up the name for dwLangOpt is caught, and the method
        ' gives up before opening a file.
        Try
            filename = LangText(dwLangOpt) & ".txt"
        Catch
            ' The message shows the raw option number, and no string is changed.
            frmMsg.Show("Language not recognised: " & dwLangOpt, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            Return
        End Try
        ' filename and FilePath are shared fields, and getvar's not-found message for numeric
        ' values uses filename too.
        FilePath = strDir & "\" & filename
        ' A missing file only produces a message built from the current dsNofile and dstoread
        ' texts. All strings stay as they are.
        If Not System.IO.File.Exists(FilePath) Then
            frmMsg.Show(dsNofile & " " & filename & " " & dstoread, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        Else
            ' OurFileStreamRead is the reader that getval uses. It stays open through every getvar
            ' call below and is closed only after the last one.
            OurFileStreamRead = System.IO.File.OpenText(FilePath)
            ' dwLineNo counts lines read so far, and dwFoundNo is the line where the last name was
            ' found. Both start at 1 so the first search runs forward from the start.
            dwLineNo = 1
            dwFoundNo = 1
            ' usCSum is cleared before any value is read from the file. The numeric getvar
            ' overloads hand each value they read to CRC16, but the string overload does not.
            usCSum = &H0
            ' The header text goes through CDbl and is formatted to one decimal, so "1" and "1.04"
            ' both become "1.0" and pass. Text that CDbl cannot convert raises an exception here.
            strFormatVersion = Format(CDbl(getstr()), "0.0")
            ' A mismatch only shows a message, and reading continues with the rest of the file.
            If strFormatVersion <> "1.0" Then
                frmMsg.Show("Requires " & filename & " format 1.0, found=" & strFormatVersion, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            End If
            ' The dsLanguage entry can sit anywhere in the file, because getval searches forward
            ' and then wraps to the top.
            getvar(dsLanguage, "dsLanguage") ' Get language name and Version
            ' The version is whatever Val makes of the text after the first space. For example,
            ' "Name 9.10" gives 9.1, which passes the 9.02 check. A two-word name such as "Name Two
            ' 9.10" gives "Two 9.10", and Val returns 0. With no space at all the whole text is
            ' read, and an absent dsLanguage entry gives 0, so the version message shows.
            dblTemp = Val(dsLanguage.Substring(dsLanguage.IndexOf(" ") + 1))
            ' A low version only warns; the translated strings are still read.
            If dblTemp < 9.02 Then
                frmMsg.Show("Requires " & filename & " version " & 9.02 & ", found=" & dblTemp, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            End If
            ' With LangOnly set to 1, the file is closed straight after the name and version
            ' check, so a caller can learn which language and version a file holds without
            ' changing any message.
            If LangOnly <> 1 Then
                ' The calls follow the declaration order. If the file lists entries in that order,
                ' each search continues from the line after the previous match instead of going
                ' back to the top.
                getvar(dsLEVEL, "dsLEVEL")
                getvar(dsGradient, "dsGradient")
                getvar(dsBoomOffset, "dsBoomOffset")
                getvar(dsTravel, "dsTravel")
                getvar(dsTandem, "dsTandem")
                getvar(dsCapacity, "dsCapacity")
                getvar(dsLIM, "dsLIM")
                getvar(dsLOAD, "dsLOAD")
                getvar(dsCant, "dsCant")
                getvar(dsSWL, "dsSWL")
                ' dsOK changes here, while dsOK_English keeps the English word because it is never
                ' passed to getvar.
                getvar(dsOK, "dsOK")
                getvar(dsHiLoOut, "dsHiLoOut")
                getvar(dsINOUT, "dsINOUT")
                getvar(dsUnchanged, "dsUnchanged")
                getvar(dsLOW, "dsLOW")
                getvar(dsHIGH, "dsHIGH")
                getvar(dsWallIN, "dsWallIN")
                getvar(dsWallOUT, "dsWallOUT")
                getvar(dsWallWALL, "dsWallWALL")
                getvar(dsHeight, "dsHeight")
                getvar(dsInnerWallON, "dsInnerWallON")
                getvar(dsInnerWallOFF, "dsInnerWallOFF")
                getvar(dsIn, "dsIn")
                getvar(dsSLEWLEFT, "dsSLEWLEFT")
                getvar(dsSLEWRIGHT, "dsSLEWRIGHT")
                getvar(dsUNSTABLE, "dsUNSTABLE")
                getvar(dsBP, "dsBP")
                getvar(dsALP, "dsALP")
                getvar(dsQH, "dsQH")
                getvar(dsTJLP, "dsTJLP")
                getvar(dsJIBLP, "dsJIBLP")
                getvar(dsOver, "dsOver")
                getvar(dsRide, "dsRide")
                getvar(dsRidden, "dsRidden")
                getvar(dsLoggingDigMode, "dsLoggingDigMode")
                getvar(dsExit, "dsExit")
                getvar(dsService, "dsService")
                getvar(dsSlewAngleOFF, "dsSlewAngleOFF")
                getvar(dsVirtualWall, "dsVirtualWall")
                getvar(dsHeightLimitOFF, "dsHeightLimitOFF")
                getvar(dsStubRelease, "dsStubRelease")
                getvar(dsAlarmTest, "dsAlarmTest")
                getvar(dsDigRoadOnly, "dsDigRoadOnly")
                getvar(dsRESTRICTIONS, "dsRESTRICTIONS")
                getvar(dsHeightLimitUnavailable, "dsHeightLimitUnavailable")
                getvar(dsWallLimitUnavailable, "dsWallLimitUnavailable")
                getvar(dsSwivelOff, "dsSwivelOff")
                getvar(dsOffsetB, "dsOffsetB")
                getvar(dsCalculator, "dsCalculator")
                getvar(dsTandemOFF, "dsTandemOFF")
                getvar(dsGearRelease, "dsGearRelease")
                getvar(dsDeployRailGear, "dsDeployRailGear")
                getvar(dsSTATUS, "dsSTATUS")
                getvar(dsForeBoom, "dsForeBoom")
                getvar(dsSlew, "dsSlew")
                getvar(dsFast, "dsFast")
                getvar(dsRight, "dsRight")
                getvar(dsHeightLimit, "dsHeightLimit")
                getvar(dsLeft, "dsLeft")
                getvar(dsSlewLimit, "dsSlewLimit")
                getvar(dsRSPressure, "dsRSPressure")
                getvar(dsStubBoom, "dsStubBoom")
                getvar(dsGrad, "dsGrad")
                getvar(dsDipper, "dsDipper")
                getvar(dsFSPressure, "dsFSPressure")
                getvar(dsMORE, "dsMORE")
                getvar(dsErrorAnalysis, "dsErrorAnalysis")
                getvar(dsTest, "dsTest")
                getvar(dsRGIS, "dsRGIS")
                getvar(dsOutputs, "dsOutputs")
                getvar(dsRailGearStatus, "dsRailGearStatus")
                getvar(dsInputs, "dsInputs")
                getvar(dsRearFixed, "dsRearFixed")
                getvar(dsFrontPivot, "dsFrontPivot")
                getvar(dsLiftON, "dsLiftON")
                getvar(dsSlewLimitUnavailable, "dsSlewLimitUnavailable")
                getvar(dsMODESETTING, "dsMODESETTING")
                getvar(dsHeightLimitON, "dsHeightLimitON")
                getvar(dsReleasing, "dsReleasing")
                getvar(dsCWtINOUT, "dsCWtINOUT")
                getvar(dsCWtIN, "dsCWtIN")
                getvar(dsCWtOUT, "dsCWtOUT")
                getvar(dsExt, "dsExt")
                getvar(dsRet, "dsRet")
                getvar(dsOffset, "dsOffset")
                getvar(dsTelejib, "dsTelejib")
                getvar(dsJib, "dsJib")
                getvar(dsSwivel, "dsSwivel")
                getvar(dsLift, "dsLift")
                getvar(dsLower, "dsLower")
                getvar(dsUp, "dsUp")
                getvar(dsDown, "dsDown")
                getvar(dsFront, "dsFront")
                getvar(dsRear, "dsRear")
                getvar(dsGearallow, "dsGearallow")
                getvar(dsOff, "dsOff")
                getvar(dsSlewAngleON, "dsSlewAngleON")
                getvar(dsVirtualWallsON, "dsVirtualWallsON")
                getvar(dsLeftWallON, "dsLeftWallON")
                getvar(dsRightWallON, "dsRightWallON")
                getvar(dsVirtualWallsOFF, "dsVirtualWallsOFF")
                getvar(dsTandemON, "dsTandemON")
                getvar(dsTandemRelease, "dsTandemRelease")
                getvar(dsBadrailgear, "dsBadrailgear")
                getvar(dsNobrakes, "dsNobrakes")
                getvar(dsStowRailGear, "dsStowRailGear")
                getvar(dsBlueLightOn, "dsBlueLightOn")
                getvar(dsBlueLightOff, "dsBlueLightOff")
                getvar(dsRedLightOn, "dsRedLightOn")
                getvar(dsRedLightOff, "dsRedLightOff")
                getvar(dsWhiteLightOn, "dsWhiteLightOn")
                getvar(dsWhiteLightOff, "dsWhiteLightOff")
                getvar(dsTippingAlarmOn, "dsTippingAlarmOn")
                getvar(dsTippingAlarmOff, "dsTippingAlarmOff")
                getvar(dsBreakawayOn, "dsBreakawayOn")
                getvar(dsBreakawayOff, "dsBreakawayOff")
                getvar(dsAmberLEDOn, "dsAmberLEDOn")
                getvar(dsAmberLEDOff, "dsAmberLEDOff")
                getvar(dsRedLEDOn, "dsRedLEDOn")
                getvar(dsRedLEDOff, "dsRedLEDOff")
                getvar(dsDigRailMode, "dsDigRailMode")
                getvar(dsDigOFF, "dsDigOFF")
                getvar(dsShort, "dsShort")
                getvar(dsLong, "dsLong")
                getvar(dsBrightness, "dsBrightness")
                getvar(dsDAY, "dsDAY")
                getvar(dsNIGHT, "dsNIGHT")
                getvar(dsMinCapacity, "dsMinCapacity")
                getvar(dsAxlelock, "dsAxlelock")
                getvar(dsRoadUse, "dsRoadUse")
                getvar(dsRailUse, "dsRailUse")
                getvar(dsTandemlift, "dsTandemlift")
                getvar(dsLULUse, "dsLULUse")
                getvar(dsShortdipper, "dsShortdipper")
                getvar(dsUpCantDn, "dsUpCantDn")
                getvar(dsMCHgt, "dsMCHgt")
                getvar(dsLOG, "dsLOG")
                getvar(dsStabiliser, "dsStabiliser")
                getvar(dsCapacityCalculator, "dsCapacityCalculator")
                getvar(dsOutOfReach, "dsOutOfReach")
                getvar(dsNoSupport, "dsNoSupport")
                getvar(dsNoJib, "dsNoJib")
                getvar(dsNoCWt, "dsNoCWt")
                getvar(ds4Calculation, "ds4Calculation")
                getvar(dsCWtPosmm, "dsCWtPosmm")
                getvar(dsExtnPosmm, "dsExtnPosmm")
                getvar(dsMin, "dsMin")
                getvar(dsMax, "dsMax")
                getvar(dsCE, "dsCE")
                getvar(dsKEYPAD, "dsKEYPAD")
                getvar(dsPTSUnMatch, "dsPTSUnMatch")
                getvar(dsPTSnot81, "dsPTSnot81")
                getvar(dsPTSnot8, "dsPTSnot8")
                getvar(dsDriverId, "dsDriverId")
                getvar(dsEpasscode, "dsEpasscode")
                getvar(dsEPTSCode, "dsEPTSCode")
                getvar(dsRePTSCode, "dsRePTSCode")
                getvar(dsCSumFail, "dsCSumFail")
                getvar(dsNewPass, "dsNewPass")
                getvar(dsDATALOGGED, "dsDATALOGGED")
                getvar(dsDATACHANGED, "dsDATACHANGED")
                getvar(dsOperateSlow, "dsOperateSlow")
                getvar(dsACCEPT, "dsACCEPT")
                getvar(dsWarning, "dsWarning")
                getvar(dsSolenoidsOverridden, "dsSolenoidsOverridden")
                getvar(dsNoProtection, "dsNoProtection")
                getvar(dsNoSlewLimits, "dsNoSlewLimits")
                getvar(dsFaultWithLimit, "dsFaultWithLimit")
                getvar(dsSecsToCut, "dsSecsToCut")
                getvar(dsMoveCWt, "dsMoveCWt")
                getvar(dsIndexThruZero, "dsIndexThruZero")
                getvar(dsNoBstab, "dsNoBstab")
                getvar(dsSafetyDifferent, "dsSafetyDifferent")
                getvar(dsPicMisMatch, "dsPicMisMatch")
                getvar(dsNo1Leg, "dsNo1Leg")
                getvar(ds2LegsNoAdj, "ds2LegsNoAdj")
                getvar(dsStabLoss, "dsStabLoss")
                getvar(dsfrontleft, "dsfrontleft")
                getvar(dsfrontright, "dsfrontright")
                getvar(dsrearleft, "dsrearleft")
                getvar(dsrearright, "dsrearright")
                getvar(dsLegsFound, "dsLegsFound")
                getvar(dsAllStabLegsUp, "dsAllStabLegsUp")
                getvar(dsNoMiddle, "dsNoMiddle")
                getvar(dsToomuchdata, "dsToomuchdata")
                getvar(dsLeavingTandem, "dsLeavingTandem")
                getvar(dsJibOn, "dsJibOn")
                getvar(dsJibOnSlew, "dsJibOnSlew")
                getvar(dsJibOff, "dsJibOff")
                getvar(dsDippExt, "dsDippExt")
                getvar(dsDippExtSlew, "dsDippExtSlew")
                getvar(dsBeyond, "dsBeyond")
                getvar(dsErrorCuts, "dsErrorCuts")
                getvar(dsSystemError, "dsSystemError")
                getvar(dsMismatchError, "dsMismatchError")
                getvar(dsOverride, "dsOverride")
                getvar(dsRailGear4Way, "dsRailGear4Way")
                getvar(dsSafetyRelayFailureOn, "dsSafetyRelayFailureOn")
                getvar(dsSafetyRelayFailureOff, "dsSafetyRelayFailureOff")
                getvar(dsSystemFailure, "dsSystemFailure")
                getvar(dsdetected, "dsdetected")
                getvar(dsNofile, "dsNofile")
                getvar(dstoread, "dstoread")
                getvar(dsCode, "dsCode")
                getvar(dsSDFilling, "dsSDFilling")
                getvar(dsLogfileRemoved, "dsLogfileRemoved")
                getvar(dsNotraces, "dsNotraces")
                getvar(dsNocard, "dsNocard")
                getvar(dsTurnOffSlew, "dsTurnOffSlew")
                getvar(dsEnterSlew, "dsEnterSlew")
                getvar(dsCWLarge, "dsCWLarge")
                getvar(dsCCWLarge, "dsCCWLarge")
                getvar(dsSlewCW, "dsSlewCW")
                getvar(dsSlewCCW, "dsSlewCCW")
                getvar(dsNoCab, "dsNoCab")
                getvar(dsHeightOff, "dsHeightOff")
                getvar(dsHeightYes, "dsHeightYes")
                getvar(dsHeightLarge, "dsHeightLarge")
                getvar(dsMaxHeight, "dsMaxHeight")
                getvar(dsNoTandem, "dsNoTandem")
                getvar(dsTandemPair, "dsTandemPair")
                getvar(dsIss6, "dsIss6")
                getvar(dsVers6, "dsVers6")
                getvar(dsTransFail, "dsTransFail")
                getvar(dsBadMCU, "dsBadMCU")
                getvar(ds69P, "ds69P")
                getvar(ds3P, "ds3P")
                getvar(dsPressOK, "dsPressOK")
                getvar(dsEnterLeft, "dsEnterLeft")
                getvar(dsWalldistleft, "dsWalldistleft")
                getvar(dsLeftOut, "dsLeftOut")
                getvar(dsMoveLeft, "dsMoveLeft")
                getvar(dsNotFurthest, "dsNotFurthest")
                getvar(dsEnterRight, "dsEnterRight")
                getvar(dsWalldistright, "dsWalldistright")
                getvar(dsRightOut, "dsRightOut")
                getvar(dsMoveRight, "dsMoveRight")
                getvar(dsTurnOffWall, "dsTurnOffWall")
                getvar(dsWallTooClose, "dsWallTooClose")
                getvar(dsPasstoTest, "dsPasstoTest")
                getvar(dsCWDeg, "dsCWDeg")
                getvar(dsCCWDeg, "dsCCWDeg")
                getvar(dsHeightM, "dsHeightM")
                getvar(dsToDel, "dsToDel")
                getvar(dsFileDel, "dsFileDel")
                getvar(dsIndThruZero, "dsIndThruZero")
                getvar(dsQHRad, "dsQHRad")
                getvar(dsQHHor, "dsQHHor")
                getvar(dsNoLogView, "dsNoLogView")
                getvar(dsHeightCancel, "dsHeightCancel")
                getvar(dsLongDip, "dsLongDip")
                getvar(dsShortDip, "dsShortDip")
                getvar(dsStubOk, "dsStubOk")
                getvar(dsLimitsDisabled, "dsLimitsDisabled")
                getvar(dsTracksMismatch, "dsTracksMismatch")
                getvar(dsTracksMismatchCancelWallsSlewLimit, "dsTracksMismatchCancelWallsSlewLimit")
                getvar(dsRoadRailDutyChangeWarn, "dsRoadRailDutyChangeWarn")
                getvar(dsStopMarginExceedsSlewLimitsWarn, "dsStopMarginExceedsSlewLimitsWarn")
                getvar(dsWrongCANspeedForSensors, "dsWrongCANspeedForSensors")
                getvar(dsSQSensorNotFitted, "dsSQSensorNotFitted")
                getvar(dsAngleSensorsFault, "dsAngleSensorsFault")
                getvar(dsDipperAngleSensorsFault, "dsDipperAngleSensorsFault")
                getvar(dsLOHModeChangeWarn, "dsLOHModeChangeWarn")
                getvar(dsIncompatibleModule2, "dsIncompatibleModule2")
                getvar(dsModule3NotSupported, "dsModule3NotSupported")
                getvar(dsSpecialBoomsNotSupported, "dsSpecialBoomsNotSupported")
                getvar(dsOnlyTiltSensorsAreSupported, "dsOnlyTiltSensorsAreSupported")
                getvar(dsLeg1, "dsLeg1")
                getvar(dsLeg2, "dsLeg2")
                getvar(dsLeg3, "dsLeg3")
                getvar(dsLeg4, "dsLeg4")
                getvar(dsLeg5, "dsLeg5")
                getvar(dsLeg6, "dsLeg6")
                getvar(dsOLE, "dsOLE")
                getvar(dsLeg7, "dsLeg7")
                getvar(dsLeg8, "dsLeg8")
                getvar(dsLeg9, "dsLeg9")
                getvar(dsLeg10, "dsLeg10")
                getvar(dsLeg11, "dsLeg11")
                getvar(dsLeg12, "dsLeg12")
                getvar(dsLeg13, "dsLeg13")
                getvar(dsLeg14, "dsLeg14")
                getvar(dsLeg15, "dsLeg15")
                getvar(dsALO, "dsALO")
                getvar(dsThis, "dsThis")
                getvar(dsRadius, "dsRadius")
                getvar(dsExtn, "dsExtn")
                getvar(dsCWt, "dsCWt")
                getvar(dsBar, "dsBar")
                getvar(dsPassword, "dsPassword")
                getvar(dsOut, "dsOut")
                ' dsCancel, dsYES and dsNO are translated, and their _English copies keep the
                ' defaults.
                getvar(dsCancel, "dsCancel")
                getvar(dsYES, "dsYES")
                getvar(dsNO, "dsNO")
                getvar(dsWALLS, "dsWALLS")
                getvar(dsBoth, "dsBoth")
                getvar(dsVIRTUALWALLS, "dsVIRTUALWALLS")

                '###### ALARMS #################################################
                getvar(dsI1, "dsI1")
                getvar(dsI2, "dsI2")
                getvar(dsI3, "dsI3")
                getvar(dsI4, "dsI4")
                getvar(dsI5, "dsI5")
                getvar(dsI6, "dsI6")
                getvar(dsI7, "dsI7")
                getvar(dsI8, "dsI8")
                getvar(dsI9, "dsI9")
                getvar(dsI10, "dsI10")
                getvar(dsI11, "dsI11")
                getvar(dsI12, "dsI12")
                getvar(dsI13, "dsI13")
                getvar(dsI14, "dsI14")
                getvar(dsI15, "dsI15")
                getvar(dsI16, "dsI16")
                getvar(dsI17, "dsI17")
                getvar(dsI18, "dsI18")
                getvar(dsI19, "dsI19")
                getvar(dsI20, "dsI20")
                getvar(dsI21, "dsI21")
                getvar(dsI23, "dsI23")
                getvar(dsI24, "dsI24")
                getvar(dsI25, "dsI25")
                getvar(dsI26, "dsI26")
                getvar(dsI27, "dsI27")
                getvar(dsI28, "dsI28")
                getvar(dsI29, "dsI29")
                getvar(dsI30, "dsI30")
                getvar(dsI31, "dsI31")
                getvar(dsI32, "dsI32")
                getvar(dsI33, "dsI33")
                getvar(dsI34, "dsI34")
                '###### ERRORS #################################################
                getvar(dsNoErrors, "dsNoErrors")
                getvar(dsE1, "dsE1")
                getvar(dsE2, "dsE2")
                getvar(dsE3, "dsE3")
                getvar(dsE4, "dsE4")
                getvar(dsE5, "dsE5")
                getvar(dsE6, "dsE6")
                getvar(dsE7, "dsE7")
                getvar(dsE8, "dsE8")
                getvar(dsE9, "dsE9")
                getvar(dsE10, "dsE10")
                getvar(dsE11, "dsE11")
                getvar(dsE12, "dsE12")
                getvar(dsE13, "dsE13")
                getvar(dsE14, "dsE14")
                getvar(dsE15, "dsE15")
                getvar(dsE16, "dsE16")
                getvar(dsE18, "dsE18")
                getvar(dsE19, "dsE19")
                getvar(dsE20, "dsE20")
                getvar(dsE21, "dsE21")
                getvar(dsE22, "dsE22")
                getvar(dsE27, "dsE27")
                getvar(dsE28, "dsE28")
                getvar(dsE29, "dsE29")
                getvar(dsE30, "dsE30")
                getvar(dsE31, "dsE31")
                getvar(dsE32, "dsE32")
                getvar(dsE33, "dsE33")
                getvar(dsE34, "dsE34")
                getvar(dsE35, "dsE35")
                getvar(dsE36, "dsE36")
                getvar(dsE37, "dsE37")
                getvar(dsE38, "dsE38")
                getvar(dsE39, "dsE39")
                getvar(dsE40, "dsE40")
                getvar(dsE41, "dsE41")
                getvar(dsE42, "dsE42")
                getvar(dsE43, "dsE43")
                getvar(dsE44, "dsE44")
                getvar(dsE45, "dsE45")
                getvar(dsE46, "dsE46")
                getvar(dsE47, "dsE47")
                getvar(dsE48, "dsE48")
                getvar(dsE49, "dsE49")
                getvar(dsE50, "dsE50")
                getvar(dsE52, "dsE52")
                getvar(dsE54, "dsE54")
                getvar(dsE56, "dsE56")
                getvar(dsE57, "dsE57")
                getvar(dsE60, "dsE60")
                getvar(dsE61, "dsE61")
                getvar(dsE62, "dsE62")
                getvar(dsE63, "dsE63")
                getvar(dsE65, "dsE65")
                getvar(dsE66, "dsE66")
                getvar(dsE67, "dsE67")
                getvar(dsE68, "dsE68")
                getvar(dsE69, "dsE69")
                getvar(dsE70, "dsE70")
                getvar(dsE71, "dsE71")
                getvar(dsE72, "dsE72")
                getvar(dsE73, "dsE73")
                getvar(dsE75, "dsE75")
                getvar(dsE76, "dsE76")
                getvar(dsE77, "dsE77")
                getvar(dsE78, "dsE78")
                getvar(dsE79, "dsE79")
                getvar(dsE82, "dsE82")
                getvar(dsE83, "dsE83")
                getvar(dsE84, "dsE84")
                getvar(dsE85, "dsE85")
                getvar(dsE86, "dsE86")
                getvar(dsE87, "dsE87")
                getvar(dsE88, "dsE88")
                getvar(dsE89, "dsE89")
                getvar(dsE90, "dsE90")
                getvar(dsE91, "dsE91")
                getvar(dsE92, "dsE92")
                getvar(dsE93, "dsE93")
                getvar(dsE94, "dsE94")
                getvar(dsE95, "dsE95")
                getvar(dsE96, "dsE96")
                getvar(dsE97, "dsE97")
                getvar(dsE98, "dsE98")
                getvar(dsE99, "dsE99")
                getvar(dsE100, "dsE100")
                getvar(dsE101, "dsE101")
                getvar(dsE102, "dsE102")
                getvar(dsE103, "dsE103")
                getvar(dsE104, "dsE104")
                getvar(dsE105, "dsE105")
                getvar(dsE106, "dsE106")
                getvar(dsE107, "dsE107")
                getvar(dsE108, "dsE108")
                getvar(dsE109, "dsE109")
                getvar(dsE110, "dsE110")
                getvar(dsE111, "dsE111")
                getvar(dsE112, "dsE112")
                getvar(dsE113, "dsE113")
                getvar(dsE114, "dsE114")
                getvar(dsE115, "dsE115")
                getvar(dsE116, "dsE116")
                getvar(dsE117, "dsE117")
                getvar(dsE118, "dsE118")
                getvar(dsE119, "dsE119")
                getvar(dsE120, "dsE120")
                getvar(dsE121, "dsE121")
                getvar(dsE122, "dsE122")
                getvar(dsE123, "dsE123")
                getvar(dsE124, "dsE124")
                getvar(dsE125, "dsE125")
                getvar(dsE126, "dsE126")
                getvar(dsE127, "dsE127")
                getvar(dsE128, "dsE128")
                getvar(dsE129, "dsE129")
                getvar(dsE130, "dsE130")
                getvar(dsE131, "dsE131")
                getvar(dsE132, "dsE132")
                getvar(dsE133, "dsE133")
                getvar(dsE140, "dsE140")
                getvar(dsE141, "dsE141")
                getvar(dsE142, "dsE142")
                '###### EXPLETIVES #############################################
                getvar(dsE200, "dsE200")
                getvar(dsE201, "dsE201")
                getvar(dsE202, "dsE202")
                getvar(dsE203, "dsE203")
                getvar(dsE210, "dsE210")
                getvar(dsE211, "dsE211")
                getvar(dsE212, "dsE212")
                getvar(dsE213, "dsE213")
                getvar(dsE220, "dsE220")
                getvar(dsE221, "dsE221")
                getvar(dsE222, "dsE222")
                getvar(dsE223, "dsE223")
                getvar(dsE230, "dsE230")
                getvar(dsE231, "dsE231")
                getvar(dsE232, "dsE232")
                getvar(dsE233, "dsE233")
                getvar(dsE234, "dsE234")
                getvar(dsE235, "dsE235")
                getvar(dsE236, "dsE236")
                getvar(dsE237, "dsE237")
                getvar(dsE238, "dsE238")
                '#### ISS 7 ############################
                getvar(dsConnection, "dsConnection")
                getvar(dsOp, "dsOp")
                '########## SNCF ###################################
                getvar(dsSNCFSlewLimits, "dsSNCFSlewLimits")
                getvar(dsSNCFHeightLimits, "dsSNCFHeightLimits")
                '########## SAFETY LOAD ############################
                getvar(dsSafetySystemOk, "dsSafetySystemOk")
                getvar(dsSafetySystemCheck1, "dsSafetySystemCheck1")
                getvar(dsSafetySystemCheck2, "dsSafetySystemCheck2")
            End If
            ' Closing here ends the span in which getval may read. A later getvar call would need
            ' the reader opened again.
            OurFileStreamRead.Close()
        End If
    End Sub
    ''' <summary>
    ''' getval returns the text before the comment on the file line that names Valname, or an empty
    ''' string if no such line exists. It starts at the reader's current position and reads to the
    ''' end of the file. If the name is not found, it rewinds once and reads again from the top. On
    ''' a match it leaves the reader just past that line, so the next call starts there.
    ''' </summary>
    Function getval(ByRef Valname As String) As String
        'reads the language file
        Dim strline As String
        Dim Mypos As Integer    'Position in string of comment
        Dim Pos2 As Integer    'Position in string of name
        ' A local named Val hides the Val function inside this method. Because it starts empty, a
        ' name found nowhere makes the method return an empty string.
        Dim Val As String = ""  'Current serch value
        Dim strchar As Char

        ' Two passes: the first covers the rest of the file from where the last match left off,
        ' and the second covers it again from the top. A name that lies before the current
        ' position is found on the second pass.
        For ii As Integer = 1 To 2 ' Check file twice
            ' dwLineNo rises by one per line read, and dwFoundNo holds the line of the last match.
            ' Together they track the search position across calls.
            While Not OurFileStreamRead.EndOfStream Or dwLineNo < dwFoundNo
                strline = OurFileStreamRead.ReadLine
                dwLineNo = dwLineNo + 1
                ' The first apostrophe on the line splits value from name. A value therefore
                ' cannot contain an apostrophe, because the split would fall inside it.
                Mypos = strline.IndexOf("'")    'Look for comment
                ' Lines without an apostrophe are skipped, and so are lines whose apostrophe is
                ' the first character, as in whole-line comments.
                If Mypos > 0 Then
                    ' The name is matched without regard to case, anywhere on the line, so
                    ' "DSLEVEL" on a line matches a search for dsLEVEL.
                    Pos2 = strline.IndexOf(Valname, StringComparison.CurrentCultureIgnoreCase)
                    If Pos2 > -1 Then
                        ' The end of the line counts as a space, so a name may end the line.
                        strchar = (strline & " ").Chars(Pos2 + Valname.Length)
                        ' The name must be followed by a space, a comma or the end of the line. A
                        ' search for dsE1 on a line holding only dsE10 finds the text at the same
                        ' place, sees the following '0', and rejects the line.
                        If strchar = " " Or strchar = "," Then
                            ' The character just before the apostrophe is always dropped, so the
                            ' file puts a separator there. For "Niveau 'dsLEVEL", the apostrophe
                            ' is at index 7 and the value is characters 0 to 5, "Niveau". An
                            ' apostrophe at index 1 gives an empty value, which getvar treats as
                            ' not found.
                            Val = strline.Substring(0, Mypos - 1)
                            ' Recording the matched line marks where the next search continues
                            ' from.
                            dwFoundNo = dwLineNo
                            ' Exit For leaves both the While and the For loops. This skips the
                            ' rewind below, so the reader stays just past the matched line.
                            Exit For
                        End If
                    End If
                End If
            End While
            ' The rewind runs only after a pass ends without a match. It resets the underlying
            ' stream to the start of the file for the second pass.
            OurFileStreamRead.BaseStream.Seek(0, IO.SeekOrigin.Begin)
            ' Line counting restarts with the rewind.
            dwLineNo = 1
        Next
        ' Returns the text found, or an empty string after two passes without a match.
        Return Val
    End Function
    ''' <summary>
    ''' getvar with a Double target converts the found text with CDbl, which follows the current
    ''' culture's decimal separator. For example, "2.5" and "2,5" are not read the same under every
    ''' culture. Text that CDbl cannot convert raises an exception to the caller.
    ''' </summary>
    Sub getvar(ByRef Valset As Double, ByRef Valname As String) 'Reads "Messages" file
        Dim strVal As String = getval(Valname)
        If strVal <> "" Then
            Valset = CDbl(strVal)
            ' Each numeric value read is passed to CRC16 in the order it is read.
            CRC16(Valset)
        Else
            ' Only this overload reports a missing entry. The message shows the value Valset
            ' already held, which is the value it keeps.
            frmMsg.Show("Variable " & Valname & " not found in file " & filename & ", value defaulted to " & Valset, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        End If
    End Sub
    ''' <summary>
    ''' CInt rounds halves to the nearest even number, so "2.5" gives 2 and "3.5" gives 4. A missing
    ''' entry leaves Valset unchanged without any message.
    ''' </summary>
    Sub getvar(ByRef Valset As Integer, ByRef Valname As String)
        Dim strVal As String = getval(Valname)
        If strVal <> "" Then
            Valset = CInt(strVal)
            CRC16(Valset)
        End If
    End Sub
    ''' <summary>
    ''' getvar with a String target keeps the file text after trimming trailing tabs and spaces. A
    ''' missing, empty or blank-only entry leaves the current string as it is.
    ''' </summary>
    Sub getvar(ByRef Valset As String, ByRef Valname As String) 'Reads "Messages" file
        ' Only the end is trimmed: "\tNiveau \t" becomes "\tNiveau", so leading spaces and tabs
        ' reach the screen text.
        Dim strVal As String = getval(Valname).TrimEnd({ControlChars.Tab, " "c})
        If strVal <> "" Then
            ' The value is stored only when something is left after trimming. This lets a file
            ' omit entries and still show the defaults for them.
            Valset = strVal
        End If
    End Sub
End Module
