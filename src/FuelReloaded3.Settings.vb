Imports System
Imports System.IO
Imports System.Windows.Forms
Imports GTA
Imports GTA.Native
Imports GTA.Math
Imports System.Media

Partial Public Class FuelReloaded3
    Inherits Script
    ''' <summary>
    ''' Reads every entry of the SETTINGS section of the script's settings file into fields, in a
    ''' fixed order. Each kind of value has its own failure rule. Key names fall back to E on
    ''' unknown text. True/False flags keep their earlier value on unrecognised text. Numbers throw
    ''' on bad text and end the load. Gauge copies and station positions are built only after the
    ''' values they depend on are read.
    ''' </summary>
    Public Sub LoadSettings()
        ' temp is reused for every entry, and each value is consumed before the next GetValue
        ' overwrites it.
        Dim temp As String = ""
        ' Every read in this method asks for the SETTINGS section, so an entry placed under any
        ' other section is never seen by these calls. This method does no trimming of its own. A
        ' value written with a trailing space, such as "E ", matches no Case string below and goes
        ' to the fallback.
        temp = Settings.GetValue("SETTINGS", "CUSTOMREFUELKEY")
        ' Matching uses only the exact strings listed. Letters, F-keys and NumPad names follow the
        ' Windows Forms Keys members; digits are written bare.
        Select Case temp
            ' Each letter case maps a capital letter to the Keys member with the same name. VB's
            ' default string comparison is binary, and under it a lowercase "a" matches no Case
            ' here and ends in Case Else. The key then becomes E rather than A.
            Case "A"
                ' CustomRefuelKey is written on every call whatever the text holds, because Case
                ' Else catches every text no Case names. A key chosen by an earlier call is
                ' therefore always replaced.
                CustomRefuelKey = Keys.A
            Case "B"
                CustomRefuelKey = Keys.B
            Case "C"
                CustomRefuelKey = Keys.C
            ' The text "D" binds the letter key Keys.D. The digit keys on the top row are reached
            ' only through the bare number strings further down, which map to Keys.D0 to Keys.D9.
            Case "D"
                CustomRefuelKey = Keys.D
            Case "E"
                CustomRefuelKey = Keys.E
            Case "F"
                CustomRefuelKey = Keys.F
            Case "G"
                CustomRefuelKey = Keys.G
            Case "H"
                CustomRefuelKey = Keys.H
            Case "I"
                CustomRefuelKey = Keys.I
            Case "J"
                CustomRefuelKey = Keys.J
            Case "K"
                CustomRefuelKey = Keys.K
            Case "L"
                CustomRefuelKey = Keys.L
            Case "M"
                CustomRefuelKey = Keys.M
            Case "N"
                CustomRefuelKey = Keys.N
            Case "O"
                CustomRefuelKey = Keys.O
            Case "P"
                CustomRefuelKey = Keys.P
            Case "Q"
                CustomRefuelKey = Keys.Q
            Case "R"
                CustomRefuelKey = Keys.R
            Case "S"
                CustomRefuelKey = Keys.S
            Case "T"
                CustomRefuelKey = Keys.T
            Case "U"
                CustomRefuelKey = Keys.U
            Case "V"
                CustomRefuelKey = Keys.V
            Case "W"
                CustomRefuelKey = Keys.W
            Case "X"
                CustomRefuelKey = Keys.X
            Case "Y"
                CustomRefuelKey = Keys.Y
            Case "Z"
                CustomRefuelKey = Keys.Z
            ' Only F1 to F12 are accepted. Text such as "F13" has no Case and falls to Case Else,
            ' which gives E.
            Case "F1"
                CustomRefuelKey = Keys.F1
            Case "F2"
                CustomRefuelKey = Keys.F2
            Case "F3"
                CustomRefuelKey = Keys.F3
            Case "F4"
                CustomRefuelKey = Keys.F4
            Case "F5"
                CustomRefuelKey = Keys.F5
            Case "F6"
                CustomRefuelKey = Keys.F6
            Case "F7"
                CustomRefuelKey = Keys.F7
            Case "F8"
                CustomRefuelKey = Keys.F8
            Case "F9"
                CustomRefuelKey = Keys.F9
            Case "F10"
                CustomRefuelKey = Keys.F10
            Case "F11"
                CustomRefuelKey = Keys.F11
            Case "F12"
                ' Each Case string in this Select differs from every other, so only one clause can
                ' match any given text. Reordering the clauses would not change which key is
                ' chosen.
                CustomRefuelKey = Keys.F12
            ' Bare digits bind the top-row number keys D0 to D9. The keypad needs the "NumPad"
            ' names below.
            Case "1"
                CustomRefuelKey = Keys.D1
            Case "2"
                CustomRefuelKey = Keys.D2
            Case "3"
                CustomRefuelKey = Keys.D3
            Case "4"
                CustomRefuelKey = Keys.D4
            Case "5"
                CustomRefuelKey = Keys.D5
            Case "6"
                CustomRefuelKey = Keys.D6
            Case "7"
                CustomRefuelKey = Keys.D7
            Case "8"
                CustomRefuelKey = Keys.D8
            Case "9"
                CustomRefuelKey = Keys.D9
            ' Case "0" comes after "9", as on the keyboard's digit row. "0" binds Keys.D0, while
            ' the keypad zero needs "NumPad0".
            Case "0"
                CustomRefuelKey = Keys.D0
            ' The keypad names must be written with exactly this capitalisation, capital N and
            ' capital P, to match under a binary comparison. With "numpad1" or "NUMPAD1", the text
            ' reaches Case Else and the key becomes E.
            Case "NumPad1"
                CustomRefuelKey = Keys.NumPad1
            Case "NumPad2"
                CustomRefuelKey = Keys.NumPad2
            Case "NumPad3"
                CustomRefuelKey = Keys.NumPad3
            Case "NumPad4"
                CustomRefuelKey = Keys.NumPad4
            Case "NumPad5"
                CustomRefuelKey = Keys.NumPad5
            Case "NumPad6"
                CustomRefuelKey = Keys.NumPad6
            Case "NumPad7"
                CustomRefuelKey = Keys.NumPad7
            Case "NumPad8"
                CustomRefuelKey = Keys.NumPad8
            Case "NumPad9"
                CustomRefuelKey = Keys.NumPad9
            Case "NumPad0"
                CustomRefuelKey = Keys.NumPad0
            Case "Enter"
                CustomRefuelKey = Keys.Enter
            Case "Return"
                ' In Windows Forms, Keys.Return and Keys.Enter have the same value, so both
                ' spellings bind the same key.
                CustomRefuelKey = Keys.Enter
            ' "Back" binds the Backspace key, Keys.Back. Keys that have no Case here, such as
            ' Space, Tab or Escape, cannot be bound through this setting, and naming them gives E.
            Case "Back"
                CustomRefuelKey = Keys.Back
            Case Else
                ' Any text not listed above falls back to Keys.E. Every key setting in this method
                ' uses the same fallback, so several keys left unset or misspelt all land on E
                ' together.
                CustomRefuelKey = Keys.E
        End Select
        ' This setting is independent of CUSTOMREFUELKEY, so both may name the same key.
        temp = Settings.GetValue("SETTINGS", "FASTREFUELKEY")
        ' This Select repeats the CUSTOMREFUELKEY table case for case, so every key setting
        ' accepts the same names. The six key Selects in this method are separate copies. A name
        ' added to one of them is not accepted by the others until it is added there too.
        Select Case temp
            Case "A"
                FastRefuelKey = Keys.A
            Case "B"
                FastRefuelKey = Keys.B
            Case "C"
                FastRefuelKey = Keys.C
            Case "D"
                FastRefuelKey = Keys.D
            Case "E"
                FastRefuelKey = Keys.E
            Case "F"
                FastRefuelKey = Keys.F
            Case "G"
                FastRefuelKey = Keys.G
            Case "H"
                FastRefuelKey = Keys.H
            Case "I"
                FastRefuelKey = Keys.I
            Case "J"
                FastRefuelKey = Keys.J
            Case "K"
                FastRefuelKey = Keys.K
            Case "L"
                FastRefuelKey = Keys.L
            Case "M"
                FastRefuelKey = Keys.M
            Case "N"
                FastRefuelKey = Keys.N
            Case "O"
                FastRefuelKey = Keys.O
            Case "P"
                FastRefuelKey = Keys.P
            Case "Q"
                FastRefuelKey = Keys.Q
            Case "R"
                FastRefuelKey = Keys.R
            Case "S"
                FastRefuelKey = Keys.S
            Case "T"
                FastRefuelKey = Keys.T
            Case "U"
                FastRefuelKey = Keys.U
            Case "V"
                FastRefuelKey = Keys.V
            Case "W"
                FastRefuelKey = Keys.W
            Case "X"
                FastRefuelKey = Keys.X
            Case "Y"
                FastRefuelKey = Keys.Y
            Case "Z"
                FastRefuelKey = Keys.Z
            Case "F1"
                FastRefuelKey = Keys.F1
            Case "F2"
                FastRefuelKey = Keys.F2
            Case "F3"
                FastRefuelKey = Keys.F3
            Case "F4"
                FastRefuelKey = Keys.F4
            Case "F5"
                FastRefuelKey = Keys.F5
            Case "F6"
                FastRefuelKey = Keys.F6
            Case "F7"
                FastRefuelKey = Keys.F7
            Case "F8"
                FastRefuelKey = Keys.F8
            Case "F9"
                FastRefuelKey = Keys.F9
            Case "F10"
                FastRefuelKey = Keys.F10
            Case "F11"
                FastRefuelKey = Keys.F11
            Case "F12"
                FastRefuelKey = Keys.F12
            ' As above, "1" here means Keys.D1 on the top row. With FASTREFUELKEY set to 1 and
            ' CUSTOMREFUELKEY set to NumPad1, the two settings bind two different physical keys.
            Case "1"
                FastRefuelKey = Keys.D1
            Case "2"
                FastRefuelKey = Keys.D2
            Case "3"
                FastRefuelKey = Keys.D3
            Case "4"
                FastRefuelKey = Keys.D4
            Case "5"
                FastRefuelKey = Keys.D5
            Case "6"
                FastRefuelKey = Keys.D6
            Case "7"
                FastRefuelKey = Keys.D7
            Case "8"
                FastRefuelKey = Keys.D8
            Case "9"
                FastRefuelKey = Keys.D9
            Case "0"
                FastRefuelKey = Keys.D0
            Case "NumPad1"
                FastRefuelKey = Keys.NumPad1
            Case "NumPad2"
                FastRefuelKey = Keys.NumPad2
            Case "NumPad3"
                FastRefuelKey = Keys.NumPad3
            Case "NumPad4"
                FastRefuelKey = Keys.NumPad4
            Case "NumPad5"
                FastRefuelKey = Keys.NumPad5
            Case "NumPad6"
                FastRefuelKey = Keys.NumPad6
            Case "NumPad7"
                FastRefuelKey = Keys.NumPad7
            Case "NumPad8"
                FastRefuelKey = Keys.NumPad8
            Case "NumPad9"
                FastRefuelKey = Keys.NumPad9
            Case "NumPad0"
                FastRefuelKey = Keys.NumPad0
            Case "Enter"
                FastRefuelKey = Keys.Enter
            Case "Return"
                FastRefuelKey = Keys.Enter
            Case "Back"
                FastRefuelKey = Keys.Back
            ' The fallback applies every time this Select runs. A FastRefuelKey set by an earlier
            ' call is replaced by E whenever the current text is not recognised. The True/False
            ' flags further down behave differently and keep their earlier value on unknown text.
            Case Else
                FastRefuelKey = Keys.E
        End Select
        ' Same accepted names and E fallback as the refuel keys above.
        temp = Settings.GetValue("SETTINGS", "REFUELWITHJERRYCANKEY")
        ' The jerry-can key is read whether or not ENABLEREFUELWITHJERRYCAN is True. That flag is
        ' read later and does not gate this Select, so the key is always set even when the feature
        ' flag turns it off.
        Select Case temp
            Case "A"
                RefuelWithJerryCanKey = Keys.A
            Case "B"
                RefuelWithJerryCanKey = Keys.B
            Case "C"
                RefuelWithJerryCanKey = Keys.C
            Case "D"
                RefuelWithJerryCanKey = Keys.D
            Case "E"
                RefuelWithJerryCanKey = Keys.E
            Case "F"
                RefuelWithJerryCanKey = Keys.F
            Case "G"
                RefuelWithJerryCanKey = Keys.G
            Case "H"
                RefuelWithJerryCanKey = Keys.H
            Case "I"
                RefuelWithJerryCanKey = Keys.I
            Case "J"
                RefuelWithJerryCanKey = Keys.J
            Case "K"
                RefuelWithJerryCanKey = Keys.K
            Case "L"
                RefuelWithJerryCanKey = Keys.L
            Case "M"
                RefuelWithJerryCanKey = Keys.M
            Case "N"
                RefuelWithJerryCanKey = Keys.N
            Case "O"
                RefuelWithJerryCanKey = Keys.O
            Case "P"
                RefuelWithJerryCanKey = Keys.P
            Case "Q"
                RefuelWithJerryCanKey = Keys.Q
            Case "R"
                RefuelWithJerryCanKey = Keys.R
            Case "S"
                RefuelWithJerryCanKey = Keys.S
            Case "T"
                RefuelWithJerryCanKey = Keys.T
            Case "U"
                RefuelWithJerryCanKey = Keys.U
            Case "V"
                RefuelWithJerryCanKey = Keys.V
            Case "W"
                RefuelWithJerryCanKey = Keys.W
            Case "X"
                RefuelWithJerryCanKey = Keys.X
            Case "Y"
                RefuelWithJerryCanKey = Keys.Y
            Case "Z"
                RefuelWithJerryCanKey = Keys.Z
            Case "F1"
                RefuelWithJerryCanKey = Keys.F1
            Case "F2"
                RefuelWithJerryCanKey = Keys.F2
            Case "F3"
                RefuelWithJerryCanKey = Keys.F3
            Case "F4"
                RefuelWithJerryCanKey = Keys.F4
            Case "F5"
                RefuelWithJerryCanKey = Keys.F5
            Case "F6"
                RefuelWithJerryCanKey = Keys.F6
            Case "F7"
                RefuelWithJerryCanKey = Keys.F7
            Case "F8"
                RefuelWithJerryCanKey = Keys.F8
            Case "F9"
                RefuelWithJerryCanKey = Keys.F9
            Case "F10"
                RefuelWithJerryCanKey = Keys.F10
            Case "F11"
                RefuelWithJerryCanKey = Keys.F11
            Case "F12"
                RefuelWithJerryCanKey = Keys.F12
            Case "1"
                RefuelWithJerryCanKey = Keys.D1
            Case "2"
                RefuelWithJerryCanKey = Keys.D2
            Case "3"
                RefuelWithJerryCanKey = Keys.D3
            Case "4"
                RefuelWithJerryCanKey = Keys.D4
            Case "5"
                RefuelWithJerryCanKey = Keys.D5
            Case "6"
                RefuelWithJerryCanKey = Keys.D6
            Case "7"
                RefuelWithJerryCanKey = Keys.D7
            Case "8"
                RefuelWithJerryCanKey = Keys.D8
            Case "9"
                RefuelWithJerryCanKey = Keys.D9
            Case "0"
                RefuelWithJerryCanKey = Keys.D0
            Case "NumPad1"
                RefuelWithJerryCanKey = Keys.NumPad1
            Case "NumPad2"
                RefuelWithJerryCanKey = Keys.NumPad2
            Case "NumPad3"
                RefuelWithJerryCanKey = Keys.NumPad3
            Case "NumPad4"
                RefuelWithJerryCanKey = Keys.NumPad4
            Case "NumPad5"
                RefuelWithJerryCanKey = Keys.NumPad5
            Case "NumPad6"
                RefuelWithJerryCanKey = Keys.NumPad6
            Case "NumPad7"
                RefuelWithJerryCanKey = Keys.NumPad7
            Case "NumPad8"
                RefuelWithJerryCanKey = Keys.NumPad8
            Case "NumPad9"
                RefuelWithJerryCanKey = Keys.NumPad9
            Case "NumPad0"
                RefuelWithJerryCanKey = Keys.NumPad0
            Case "Enter"
                RefuelWithJerryCanKey = Keys.Enter
            Case "Return"
                RefuelWithJerryCanKey = Keys.Enter
            Case "Back"
                RefuelWithJerryCanKey = Keys.Back
            Case Else
                RefuelWithJerryCanKey = Keys.E
        End Select
        ' Same accepted names and E fallback; this key is stored separately from
        ' ENABLETOGGLEBLIPSKEY, which is read further down.
        temp = Settings.GetValue("SETTINGS", "TOGGLEBLIPSKEY")
        ' TOGGLEBLIPSKEY is read before ENABLETOGGLEBLIPSKEY, and neither read depends on the
        ' other. The key is always set here, even when the toggle flag later reads False.
        Select Case temp
            Case "A"
                ToggleBlipsKey = Keys.A
            Case "B"
                ToggleBlipsKey = Keys.B
            Case "C"
                ToggleBlipsKey = Keys.C
            Case "D"
                ToggleBlipsKey = Keys.D
            Case "E"
                ToggleBlipsKey = Keys.E
            Case "F"
                ToggleBlipsKey = Keys.F
            Case "G"
                ToggleBlipsKey = Keys.G
            Case "H"
                ToggleBlipsKey = Keys.H
            Case "I"
                ToggleBlipsKey = Keys.I
            Case "J"
                ToggleBlipsKey = Keys.J
            Case "K"
                ToggleBlipsKey = Keys.K
            Case "L"
                ToggleBlipsKey = Keys.L
            Case "M"
                ToggleBlipsKey = Keys.M
            Case "N"
                ToggleBlipsKey = Keys.N
            Case "O"
                ToggleBlipsKey = Keys.O
            Case "P"
                ToggleBlipsKey = Keys.P
            Case "Q"
                ToggleBlipsKey = Keys.Q
            Case "R"
                ToggleBlipsKey = Keys.R
            Case "S"
                ToggleBlipsKey = Keys.S
            Case "T"
                ToggleBlipsKey = Keys.T
            Case "U"
                ToggleBlipsKey = Keys.U
            Case "V"
                ToggleBlipsKey = Keys.V
            Case "W"
                ToggleBlipsKey = Keys.W
            Case "X"
                ToggleBlipsKey = Keys.X
            Case "Y"
                ToggleBlipsKey = Keys.Y
            Case "Z"
                ToggleBlipsKey = Keys.Z
            Case "F1"
                ToggleBlipsKey = Keys.F1
            Case "F2"
                ToggleBlipsKey = Keys.F2
            Case "F3"
                ToggleBlipsKey = Keys.F3
            Case "F4"
                ToggleBlipsKey = Keys.F4
            Case "F5"
                ToggleBlipsKey = Keys.F5
            Case "F6"
                ToggleBlipsKey = Keys.F6
            Case "F7"
                ToggleBlipsKey = Keys.F7
            Case "F8"
                ToggleBlipsKey = Keys.F8
            Case "F9"
                ToggleBlipsKey = Keys.F9
            Case "F10"
                ToggleBlipsKey = Keys.F10
            Case "F11"
                ToggleBlipsKey = Keys.F11
            Case "F12"
                ToggleBlipsKey = Keys.F12
            Case "1"
                ToggleBlipsKey = Keys.D1
            Case "2"
                ToggleBlipsKey = Keys.D2
            Case "3"
                ToggleBlipsKey = Keys.D3
            Case "4"
                ToggleBlipsKey = Keys.D4
            Case "5"
                ToggleBlipsKey = Keys.D5
            Case "6"
                ToggleBlipsKey = Keys.D6
            Case "7"
                ToggleBlipsKey = Keys.D7
            Case "8"
                ToggleBlipsKey = Keys.D8
            Case "9"
                ToggleBlipsKey = Keys.D9
            Case "0"
                ToggleBlipsKey = Keys.D0
            Case "NumPad1"
                ToggleBlipsKey = Keys.NumPad1
            Case "NumPad2"
                ToggleBlipsKey = Keys.NumPad2
            Case "NumPad3"
                ToggleBlipsKey = Keys.NumPad3
            Case "NumPad4"
                ToggleBlipsKey = Keys.NumPad4
            Case "NumPad5"
                ToggleBlipsKey = Keys.NumPad5
            Case "NumPad6"
                ToggleBlipsKey = Keys.NumPad6
            Case "NumPad7"
                ToggleBlipsKey = Keys.NumPad7
            Case "NumPad8"
                ToggleBlipsKey = Keys.NumPad8
            Case "NumPad9"
                ToggleBlipsKey = Keys.NumPad9
            Case "NumPad0"
                ToggleBlipsKey = Keys.NumPad0
            Case "Enter"
                ToggleBlipsKey = Keys.Enter
            Case "Return"
                ToggleBlipsKey = Keys.Enter
            Case "Back"
                ToggleBlipsKey = Keys.Back
            Case Else
                ToggleBlipsKey = Keys.E
        End Select
        ' If GetValue yields Nothing for an absent entry, the two comparisons still run without
        ' throwing, because VB compares a Nothing string as if it were empty. Neither test
        ' matches, so the flag stays as it was.
        temp = Settings.GetValue("SETTINGS", "ONEGAUGE")
        ' A flag changes only on the exact text "True" or "False". Any other text leaves the field
        ' at whatever it held before this call. Every True/False pair in this method follows the
        ' same rule.
        If temp = "True" Then OneGauge = True
        If temp = "False" Then OneGauge = False
        temp = Settings.GetValue("SETTINGS", "THROTTLEBASED")
        If temp = "True" Then ThrottleBased = True
        If temp = "False" Then ThrottleBased = False
        ' ENABLECUSTOMREFUELKEY is read after CustomRefuelKey has already been set. This method
        ' does not clear or reset the key when the flag reads False; the two values are stored
        ' separately.
        temp = Settings.GetValue("SETTINGS", "ENABLECUSTOMREFUELKEY")
        If temp = "True" Then EnableCustomRefuelKey = True
        If temp = "False" Then EnableCustomRefuelKey = False
        ' CONTEXTTOREFUEL is read independently of ENABLECUSTOMREFUELKEY and ENABLEFASTREFUELKEY.
        ' Nothing here checks how these flags combine, so any mix of True and False is stored as
        ' read.
        temp = Settings.GetValue("SETTINGS", "CONTEXTTOREFUEL")
        If temp = "True" Then ContextToRefuel = True
        If temp = "False" Then ContextToRefuel = False
        temp = Settings.GetValue("SETTINGS", "DISABLESPARKEFFECTATLOWFUEL")
        If temp = "True" Then DisableSparkEffectAtLowFuel = True
        If temp = "False" Then DisableSparkEffectAtLowFuel = False
        ' ENABLEFASTREFUELKEY likewise leaves FastRefuelKey untouched. The key keeps the value its
        ' Select chose above, even when this flag is False.
        temp = Settings.GetValue("SETTINGS", "ENABLEFASTREFUELKEY")
        If temp = "True" Then EnableFastRefuelKey = True
        If temp = "False" Then EnableFastRefuelKey = False
        temp = Settings.GetValue("SETTINGS", "REQUIRESMONEY")
        If temp = "True" Then RequiresMoney = True
        If temp = "False" Then RequiresMoney = False
        temp = Settings.GetValue("SETTINGS", "ENABLEREFUELWITHJERRYCAN")
        If temp = "True" Then EnableRefuelWithJerryCan = True
        If temp = "False" Then EnableRefuelWithJerryCan = False
        ' Worked example of the copy that follows this read. If the entry reads "True",
        ' EnableBlipsInTheStart and BlipsOn both end True. If it reads "yes", the flag keeps
        ' whatever it held before this call, and BlipsOn receives that same earlier value.
        temp = Settings.GetValue("SETTINGS", "ENABLEBLIPSINTHESTART")
        If temp = "True" Then EnableBlipsInTheStart = True
        If temp = "False" Then EnableBlipsInTheStart = False
        ' This copy must follow the ENABLEBLIPSINTHESTART read. If it moved above that read, the
        ' toggle would take the flag's earlier value instead of the one from the file.
        BlipsOn = EnableBlipsInTheStart
        ' EnableToggleBlipsKey is a separate field from BlipsOn. BlipsOn was already copied from
        ' the start-up flag above, and reading this entry does not change it.
        temp = Settings.GetValue("SETTINGS", "ENABLETOGGLEBLIPSKEY")
        If temp = "True" Then EnableToggleBlipsKey = True
        If temp = "False" Then EnableToggleBlipsKey = False
        temp = Settings.GetValue("SETTINGS", "LINKWITHTANK")
        If temp = "True" Then LinkWithTank = True
        If temp = "False" Then LinkWithTank = False
        temp = Settings.GetValue("SETTINGS", "REQUIRESMONEY")
        If temp = "True" Then RequiresMoney = True
        If temp = "False" Then RequiresMoney = False
        ' RANDOMFUELMIN is the first entry whose bad text throws rather than being ignored or
        ' replaced by a fallback. TOGGLECOILDISPLAYKEY and COILKEY are read only after all the
        ' numeric entries. A bad number therefore leaves those two keys at their earlier values,
        ' not at the E fallback their Selects would give.
        temp = Settings.GetValue("SETTINGS", "RANDOMFUELMIN")
        ' CInt throws on text that is not a number. It rounds a decimal to the nearest whole
        ' number, and halves go to the even neighbour: "12.5" gives 12 and "13.5" gives 14.
        RandomFuelMin = CInt(temp)
        temp = Settings.GetValue("SETTINGS", "RANDOMFUELMAX")
        ' RANDOMFUELMAX is read independently of RANDOMFUELMIN, and nothing in this method
        ' compares the two. CInt also throws an OverflowException for numbers outside the Int32
        ' range, such as "3000000000", which ends the load here as well.
        RandomFuelMax = CInt(temp)
        ' ENABLEFUEL is read after the random fuel bounds. If RANDOMFUELMIN or RANDOMFUELMAX holds
        ' text that is not a number, the method ends before this line and EnableFuel keeps its
        ' earlier value.
        temp = Settings.GetValue("SETTINGS", "ENABLEFUEL")
        If temp = "True" Then EnableFuel = True
        If temp = "False" Then EnableFuel = False
        ' Each vehicle-class switch, from ENABLEPLANES to ENABLEMETHANOLCARS, is read on its own.
        ' Turning a class off here does not skip any of its price, range, time or station reads
        ' below, which are loaded for every class regardless.
        temp = Settings.GetValue("SETTINGS", "ENABLEPLANES")
        If temp = "True" Then EnablePlanes = True
        If temp = "False" Then EnablePlanes = False
        temp = Settings.GetValue("SETTINGS", "ENABLEHELIS")
        If temp = "True" Then EnableHelis = True
        If temp = "False" Then EnableHelis = False
        temp = Settings.GetValue("SETTINGS", "ENABLEBOATS")
        If temp = "True" Then EnableBoats = True
        If temp = "False" Then EnableBoats = False
        temp = Settings.GetValue("SETTINGS", "ENABLEECARS")
        If temp = "True" Then EnableEcars = True
        If temp = "False" Then EnableEcars = False
        temp = Settings.GetValue("SETTINGS", "ENABLEHYBRIDCARS")
        If temp = "True" Then EnableHybridCars = True
        If temp = "False" Then EnableHybridCars = False
        temp = Settings.GetValue("SETTINGS", "ENABLEMETHANOLCARS")
        If temp = "True" Then EnableMethanolCars = True
        If temp = "False" Then EnableMethanolCars = False
        ' Add-on model names are kept as plain strings exactly as written in the file.
        temp = Settings.GetValue("SETTINGS", "ADDONMODELECAR1")
        ' These plain string assignments cannot throw. A blank or absent model name never stops
        ' the load, unlike the numeric entries further down.
        AddonModelEcar1 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELECAR2")
        AddonModelEcar2 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELECAR3")
        AddonModelEcar3 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELECAR4")
        AddonModelEcar4 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELECAR5")
        AddonModelEcar5 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELECAR6")
        AddonModelEcar6 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELECAR7")
        AddonModelEcar7 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELECAR8")
        AddonModelEcar8 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELECAR9")
        AddonModelEcar9 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELECAR10")
        AddonModelEcar10 = temp
        ' Hybrid and methanol add-ons have three slots each, and electric cars have ten. A fourth
        ' hybrid name in the file has no read here and is ignored.
        temp = Settings.GetValue("SETTINGS", "ADDONMODELHYBRID1")
        AddonModelHybrid1 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELHYBRID2")
        AddonModelHybrid2 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELHYBRID3")
        AddonModelHybrid3 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELMETHANOL1")
        AddonModelMethanol1 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELMETHANOL2")
        AddonModelMethanol2 = temp
        temp = Settings.GetValue("SETTINGS", "ADDONMODELMETHANOL3")
        AddonModelMethanol3 = temp
        ' The gauge entries are assigned as read, with no explicit conversion. How the text is
        ' interpreted depends on the declared type of each field.
        temp = Settings.GetValue("SETTINGS", "GAUGEX")
        ' If GaugeX is a numeric field, VB converts the text at run time and throws on text that
        ' is not a number, ending the load here just as CInt would. If it is a String, the text is
        ' stored unchanged and no conversion takes place in this method.
        GaugeX = temp
        temp = Settings.GetValue("SETTINGS", "GAUGEY")
        GaugeY = temp
        temp = Settings.GetValue("SETTINGS", "GAUGEWIDTH")
        GaugeWidth = temp
        temp = Settings.GetValue("SETTINGS", "GAUGEHEIGHT")
        GaugeHeight = temp
        ' FOURWHEELSFULLPRICE starts a long block of Convert.ToSingle reads. This conversion
        ' accepts leading and trailing white space, a sign, group separators and exponent
        ' notation, so "1e3" reads as 1000 and " 50 " reads as 50.
        temp = Settings.GetValue("SETTINGS", "FOURWHEELSFULLPRICE")
        ' Convert.ToSingle parses with the current culture of the game process. Under a culture
        ' that uses a comma as the decimal separator and a point for grouping, "12.5" reads as
        ' 125. Text that is not a number throws a FormatException, and the method stops there.
        FourwheelsFullPrice = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "BIKEFULLPRICE")
        ' If GetValue yields Nothing for an absent entry, Convert.ToSingle returns 0 instead of
        ' throwing. An absent price can therefore load as 0 without stopping the method.
        BikeFullPrice = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "PLANEFULLPRICE")
        PlaneFullPrice = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "HELIFULLPRICE")
        HeliFullPrice = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "BOATFULLPRICE")
        BoatFullPrice = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "ECARFULLPRICE")
        EcarFullPrice = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "METHANOLFULLPRICE")
        MethanolFullPrice = Convert.ToSingle(temp)
        ' Ranges are read as Single with the same culture-dependent parsing as the prices; no
        ' bounds are applied here.
        temp = Settings.GetValue("SETTINGS", "FOURWHEELSRANGE")
        ' Ranges are stored exactly as converted, with no scaling here, so any conversion to a
        ' distance happens where the fields are used. A range of 0 or a negative number passes
        ' through this method unchanged.
        FourwheelsRange = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "BIKERANGE")
        BikeRange = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "PLANERANGE")
        PlaneRange = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "HELIRANGE")
        HeliRange = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "BOATRANGE")
        BoatRange = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "ECARRANGE")
        EcarRange = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "HYBRIDRANGE")
        HybridRange = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "METHANOLRANGE")
        MethanolRange = Convert.ToSingle(temp)
        ' Refuelling and recharging times are parsed the same way; no unit or lower bound is
        ' applied here.
        temp = Settings.GetValue("SETTINGS", "FOURWHEELSREFUELINGTIME")
        ' Under a culture that uses a point as the decimal separator and a comma for grouping,
        ' "2,5" reads as 25. The same settings file can therefore give different times on machines
        ' with different regional settings.
        FourWheelsRefuelingTime = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "BIKEREFUELINGTIME")
        BikeRefuelingTime = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "PLANEREFUELINGTIME")
        PlaneRefuelingTime = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "HELIREFUELINGTIME")
        HeliRefuelingTime = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "BOATREFUELINGTIME")
        BoatRefuelingTime = Convert.ToSingle(temp)
        ' RECHARGINGTIME and RECHARGINGFASTTIME are separate entries read one after the other.
        ' Neither is derived from the other in this method.
        temp = Settings.GetValue("SETTINGS", "RECHARGINGTIME")
        RechargingTime = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "RECHARGINGFASTTIME")
        RechargingFastTime = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "METHANOLREFUELINGTIME")
        MethanolRefuelingTime = Convert.ToSingle(temp)
        ' Station coordinates come as X then Y for each station. The counts are 30 fuel stations,
        ' then 10 each for planes, helicopters and boats, 10 charging, 25 fast-charging and 10
        ' methanol stations. Every one of these entries must hold a number, or the conversion
        ' throws and the remaining stations and all derived positions keep their earlier values.
        temp = Settings.GetValue("SETTINGS", "STATION1X")
        ' The station coordinates are only stored as Singles here. Example: STATION1X = 120.5 and
        ' STATION1Y = -340 are stored as 120.5 and -340, and they become a position only at the
        ' CoilGaugePosition lines near the end.
        Station1x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION1Y")
        Station1y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION2X")
        Station2x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION2Y")
        Station2y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION3X")
        Station3x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION3Y")
        Station3y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION4X")
        Station4x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION4Y")
        Station4y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION5X")
        Station5x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION5Y")
        Station5y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION6X")
        Station6x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION6Y")
        Station6y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION7X")
        Station7x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION7Y")
        Station7y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION8X")
        Station8x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION8Y")
        Station8y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION9X")
        Station9x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION9Y")
        Station9y = Convert.ToSingle(temp)
        ' Each station needs both its X and Y entry to convert. If STATION10X converts but
        ' STATION10Y throws, Station10x already holds the new value, while Station10y and every
        ' later field keep their old ones.
        temp = Settings.GetValue("SETTINGS", "STATION10X")
        Station10x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION10Y")
        Station10y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION11X")
        Station11x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION11Y")
        Station11y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION12X")
        Station12x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION12Y")
        Station12y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION13X")
        Station13x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION13Y")
        Station13y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION14X")
        Station14x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION14Y")
        Station14y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION15X")
        Station15x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION15Y")
        Station15y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION16X")
        Station16x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION16Y")
        Station16y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION17X")
        Station17x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION17Y")
        Station17y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION18X")
        Station18x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION18Y")
        Station18y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION19X")
        Station19x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION19Y")
        Station19y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION20X")
        Station20x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION20Y")
        Station20y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION21X")
        Station21x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION21Y")
        Station21y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION22X")
        Station22x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION22Y")
        Station22y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION23X")
        Station23x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION23Y")
        Station23y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION24X")
        Station24x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION24Y")
        Station24y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION25X")
        Station25x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION25Y")
        Station25y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION26X")
        Station26x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION26Y")
        Station26y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION27X")
        Station27x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION27Y")
        Station27y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION28X")
        Station28x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION28Y")
        Station28y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION29X")
        Station29x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION29Y")
        Station29y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION30X")
        Station30x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATION30Y")
        ' STATION30Y is the last fuel-station entry read. A STATION31 pair in the file has no read
        ' here and is ignored.
        Station30y = Convert.ToSingle(temp)
        ' Plane stations use their own entries and fields. The same map point can appear in both
        ' the fuel list and the plane list, and nothing here checks for or removes such repeats.
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE1X")
        StationPlane1x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE1Y")
        StationPlane1y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE2X")
        StationPlane2x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE2Y")
        StationPlane2y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE3X")
        StationPlane3x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE3Y")
        StationPlane3y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE4X")
        StationPlane4x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE4Y")
        StationPlane4y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE5X")
        StationPlane5x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE5Y")
        StationPlane5y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE6X")
        StationPlane6x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE6Y")
        StationPlane6y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE7X")
        StationPlane7x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE7Y")
        StationPlane7y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE8X")
        StationPlane8x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE8Y")
        StationPlane8y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE9X")
        StationPlane9x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE9Y")
        StationPlane9y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE10X")
        StationPlane10x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONPLANE10Y")
        StationPlane10y = Convert.ToSingle(temp)
        ' Helicopter stations follow the same pattern: X then Y, ten pairs, each stored in its own
        ' field.
        temp = Settings.GetValue("SETTINGS", "STATIONHELI1X")
        StationHeli1x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI1Y")
        StationHeli1y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI2X")
        StationHeli2x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI2Y")
        StationHeli2y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI3X")
        StationHeli3x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI3Y")
        StationHeli3y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI4X")
        StationHeli4x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI4Y")
        StationHeli4y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI5X")
        StationHeli5x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI5Y")
        StationHeli5y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI6X")
        StationHeli6x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI6Y")
        StationHeli6y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI7X")
        StationHeli7x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI7Y")
        StationHeli7y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI8X")
        StationHeli8x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI8Y")
        StationHeli8y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI9X")
        StationHeli9x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI9Y")
        StationHeli9y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI10X")
        StationHeli10x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONHELI10Y")
        StationHeli10y = Convert.ToSingle(temp)
        ' Boat stations are ten more X/Y pairs. A failure here also leaves every charging and
        ' methanol station after it unread.
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT1X")
        StationBoat1x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT1Y")
        StationBoat1y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT2X")
        StationBoat2x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT2Y")
        StationBoat2y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT3X")
        StationBoat3x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT3Y")
        StationBoat3y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT4X")
        StationBoat4x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT4Y")
        StationBoat4y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT5X")
        StationBoat5x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT5Y")
        StationBoat5y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT6X")
        StationBoat6x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT6Y")
        StationBoat6y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT7X")
        StationBoat7x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT7Y")
        StationBoat7y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT8X")
        StationBoat8x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT8Y")
        StationBoat8y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT9X")
        StationBoat9x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT9Y")
        StationBoat9y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT10X")
        StationBoat10x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONBOAT10Y")
        StationBoat10y = Convert.ToSingle(temp)
        ' The STATIONECAR pairs feed gsce to gsce10 at the end of the method, not a field in the
        ' Coil... position sets.
        temp = Settings.GetValue("SETTINGS", "STATIONECAR1X")
        StationEcar1x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR1Y")
        StationEcar1y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR2X")
        StationEcar2x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR2Y")
        StationEcar2y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR3X")
        StationEcar3x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR3Y")
        StationEcar3y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR4X")
        StationEcar4x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR4Y")
        StationEcar4y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR5X")
        StationEcar5x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR5Y")
        StationEcar5y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR6X")
        StationEcar6x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR6Y")
        StationEcar6y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR7X")
        StationEcar7x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR7Y")
        StationEcar7y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR8X")
        StationEcar8x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR8Y")
        StationEcar8y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR9X")
        StationEcar9x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR9Y")
        StationEcar9y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR10X")
        StationEcar10x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECAR10Y")
        StationEcar10y = Convert.ToSingle(temp)
        ' The fast-charging list runs to 25 pairs, stored in StationEcarFast1x through
        ' StationEcarFast25y. It is the longest list after the 30 fuel stations.
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST1X")
        StationEcarFast1x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST1Y")
        StationEcarFast1y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST2X")
        StationEcarFast2x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST2Y")
        StationEcarFast2y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST3X")
        StationEcarFast3x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST3Y")
        StationEcarFast3y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST4X")
        StationEcarFast4x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST4Y")
        StationEcarFast4y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST5X")
        StationEcarFast5x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST5Y")
        StationEcarFast5y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST6X")
        StationEcarFast6x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST6Y")
        StationEcarFast6y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST7X")
        StationEcarFast7x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST7Y")
        StationEcarFast7y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST8X")
        StationEcarFast8x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST8Y")
        StationEcarFast8y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST9X")
        StationEcarFast9x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST9Y")
        StationEcarFast9y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST10X")
        StationEcarFast10x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST10Y")
        StationEcarFast10y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST11X")
        StationEcarFast11x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST11Y")
        StationEcarFast11y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST12X")
        StationEcarFast12x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST12Y")
        StationEcarFast12y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST13X")
        StationEcarFast13x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST13Y")
        StationEcarFast13y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST14X")
        StationEcarFast14x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST14Y")
        StationEcarFast14y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST15X")
        StationEcarFast15x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST15Y")
        StationEcarFast15y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST16X")
        StationEcarFast16x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST16Y")
        StationEcarFast16y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST17X")
        StationEcarFast17x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST17Y")
        StationEcarFast17y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST18X")
        StationEcarFast18x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST18Y")
        StationEcarFast18y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST19X")
        StationEcarFast19x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST19Y")
        StationEcarFast19y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST20X")
        StationEcarFast20x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST20Y")
        StationEcarFast20y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST21X")
        StationEcarFast21x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST21Y")
        StationEcarFast21y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST22X")
        StationEcarFast22x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST22Y")
        StationEcarFast22y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST23X")
        StationEcarFast23x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST23Y")
        StationEcarFast23y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST24X")
        StationEcarFast24x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST24Y")
        StationEcarFast24y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST25X")
        StationEcarFast25x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONECARFAST25Y")
        StationEcarFast25y = Convert.ToSingle(temp)
        ' The ten methanol pairs are the last station entries. They are read after every other
        ' station list, so any earlier failure leaves them untouched.
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL1X")
        StationMethanol1x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL1Y")
        StationMethanol1y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL2X")
        StationMethanol2x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL2Y")
        StationMethanol2y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL3X")
        StationMethanol3x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL3Y")
        StationMethanol3y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL4X")
        StationMethanol4x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL4Y")
        StationMethanol4y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL5X")
        StationMethanol5x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL5Y")
        StationMethanol5y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL6X")
        StationMethanol6x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL6Y")
        StationMethanol6y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL7X")
        StationMethanol7x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL7Y")
        StationMethanol7y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL8X")
        StationMethanol8x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL8Y")
        StationMethanol8y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL9X")
        StationMethanol9x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL9Y")
        StationMethanol9y = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL10X")
        StationMethanol10x = Convert.ToSingle(temp)
        temp = Settings.GetValue("SETTINGS", "STATIONMETHANOL10Y")
        ' STATIONMETHANOL10Y is the last station read. No Vector3 has been built yet; the method
        ' reaches the gauge copies and the position vectors only after this line converts.
        StationMethanol10y = Convert.ToSingle(temp)
        ' These copies must stay after the GAUGEX to GAUGEHEIGHT reads. If they moved earlier,
        ' they would take the values from before this call.
        GasBoxX = GaugeX
        GasBoxY = GaugeY
        GasBoxWidth = GaugeWidth
        ' GasBoxHeight is the last of the four copies. The copies are plain field-to-field
        ' assignments, so once the first runs, all four complete together.
        GasBoxHeight = GaugeHeight
        ' The file supplies only X and Y; every station position gets a fixed Z of 30. In each
        ' set, the first field has no number suffix and the rest run upward from 2. Each field
        ' takes the station entry with the same number, so CoilGaugePosition uses STATION1 and
        ' CoilGaugePosition30 uses STATION30.
        CoilGaugePosition = New Vector3(Station1x, Station1y, 30)
        CoilGaugePosition2 = New Vector3(Station2x, Station2y, 30)
        CoilGaugePosition3 = New Vector3(Station3x, Station3y, 30)
        CoilGaugePosition4 = New Vector3(Station4x, Station4y, 30)
        CoilGaugePosition5 = New Vector3(Station5x, Station5y, 30)
        CoilGaugePosition6 = New Vector3(Station6x, Station6y, 30)
        ' Example: with STATION7X = 250 and STATION7Y = -1200, CoilGaugePosition7 becomes (250,
        ' -1200, 30).
        CoilGaugePosition7 = New Vector3(Station7x, Station7y, 30)
        CoilGaugePosition8 = New Vector3(Station8x, Station8y, 30)
        CoilGaugePosition9 = New Vector3(Station9x, Station9y, 30)
        CoilGaugePosition10 = New Vector3(Station10x, Station10y, 30)
        CoilGaugePosition11 = New Vector3(Station11x, Station11y, 30)
        CoilGaugePosition12 = New Vector3(Station12x, Station12y, 30)
        CoilGaugePosition13 = New Vector3(Station13x, Station13y, 30)
        CoilGaugePosition14 = New Vector3(Station14x, Station14y, 30)
        CoilGaugePosition15 = New Vector3(Station15x, Station15y, 30)
        CoilGaugePosition16 = New Vector3(Station16x, Station16y, 30)
        CoilGaugePosition17 = New Vector3(Station17x, Station17y, 30)
        CoilGaugePosition18 = New Vector3(Station18x, Station18y, 30)
        CoilGaugePosition19 = New Vector3(Station19x, Station19y, 30)
        CoilGaugePosition20 = New Vector3(Station20x, Station20y, 30)
        CoilGaugePosition21 = New Vector3(Station21x, Station21y, 30)
        CoilGaugePosition22 = New Vector3(Station22x, Station22y, 30)
        CoilGaugePosition23 = New Vector3(Station23x, Station23y, 30)
        CoilGaugePosition24 = New Vector3(Station24x, Station24y, 30)
        CoilGaugePosition25 = New Vector3(Station25x, Station25y, 30)
        CoilGaugePosition26 = New Vector3(Station26x, Station26y, 30)
        CoilGaugePosition27 = New Vector3(Station27x, Station27y, 30)
        CoilGaugePosition28 = New Vector3(Station28x, Station28y, 30)
        CoilGaugePosition29 = New Vector3(Station29x, Station29y, 30)
        CoilGaugePosition30 = New Vector3(Station30x, Station30y, 30)
        ' Plane positions take STATIONPLANE1 to STATIONPLANE10, in the same order.
        CoilPlanePosition = New Vector3(StationPlane1x, StationPlane1y, 30)
        CoilPlanePosition2 = New Vector3(StationPlane2x, StationPlane2y, 30)
        CoilPlanePosition3 = New Vector3(StationPlane3x, StationPlane3y, 30)
        CoilPlanePosition4 = New Vector3(StationPlane4x, StationPlane4y, 30)
        CoilPlanePosition5 = New Vector3(StationPlane5x, StationPlane5y, 30)
        CoilPlanePosition6 = New Vector3(StationPlane6x, StationPlane6y, 30)
        CoilPlanePosition7 = New Vector3(StationPlane7x, StationPlane7y, 30)
        CoilPlanePosition8 = New Vector3(StationPlane8x, StationPlane8y, 30)
        CoilPlanePosition9 = New Vector3(StationPlane9x, StationPlane9y, 30)
        ' Each position is built from the values the two Single fields hold at this moment, and
        ' Single is a value type. A later change to StationPlane10x does not move
        ' CoilPlanePosition10 until this method runs again.
        CoilPlanePosition10 = New Vector3(StationPlane10x, StationPlane10y, 30)
        ' Helicopter positions take STATIONHELI1 to STATIONHELI10, in the same order.
        CoilHeliPosition = New Vector3(StationHeli1x, StationHeli1y, 30)
        CoilHeliPosition2 = New Vector3(StationHeli2x, StationHeli2y, 30)
        CoilHeliPosition3 = New Vector3(StationHeli3x, StationHeli3y, 30)
        CoilHeliPosition4 = New Vector3(StationHeli4x, StationHeli4y, 30)
        CoilHeliPosition5 = New Vector3(StationHeli5x, StationHeli5y, 30)
        CoilHeliPosition6 = New Vector3(StationHeli6x, StationHeli6y, 30)
        CoilHeliPosition7 = New Vector3(StationHeli7x, StationHeli7y, 30)
        CoilHeliPosition8 = New Vector3(StationHeli8x, StationHeli8y, 30)
        CoilHeliPosition9 = New Vector3(StationHeli9x, StationHeli9y, 30)
        CoilHeliPosition10 = New Vector3(StationHeli10x, StationHeli10y, 30)
        ' Boat positions take STATIONBOAT1 to STATIONBOAT10, in the same order.
        CoilBoatPosition = New Vector3(StationBoat1x, StationBoat1y, 30)
        CoilBoatPosition2 = New Vector3(StationBoat2x, StationBoat2y, 30)
        CoilBoatPosition3 = New Vector3(StationBoat3x, StationBoat3y, 30)
        CoilBoatPosition4 = New Vector3(StationBoat4x, StationBoat4y, 30)
        CoilBoatPosition5 = New Vector3(StationBoat5x, StationBoat5y, 30)
        CoilBoatPosition6 = New Vector3(StationBoat6x, StationBoat6y, 30)
        CoilBoatPosition7 = New Vector3(StationBoat7x, StationBoat7y, 30)
        CoilBoatPosition8 = New Vector3(StationBoat8x, StationBoat8y, 30)
        CoilBoatPosition9 = New Vector3(StationBoat9x, StationBoat9y, 30)
        CoilBoatPosition10 = New Vector3(StationBoat10x, StationBoat10y, 30)
        ' gsce to gsce10 take the ten STATIONECAR entries.
        gsce = New Vector3(StationEcar1x, StationEcar1y, 30)
        gsce2 = New Vector3(StationEcar2x, StationEcar2y, 30)
        gsce3 = New Vector3(StationEcar3x, StationEcar3y, 30)
        gsce4 = New Vector3(StationEcar4x, StationEcar4y, 30)
        gsce5 = New Vector3(StationEcar5x, StationEcar5y, 30)
        gsce6 = New Vector3(StationEcar6x, StationEcar6y, 30)
        gsce7 = New Vector3(StationEcar7x, StationEcar7y, 30)
        gsce8 = New Vector3(StationEcar8x, StationEcar8y, 30)
        gsce9 = New Vector3(StationEcar9x, StationEcar9y, 30)
        gsce10 = New Vector3(StationEcar10x, StationEcar10y, 30)
        ' gscef to gscef25 take the twenty-five STATIONECARFAST entries.
        gscef = New Vector3(StationEcarFast1x, StationEcarFast1y, 30)
        gscef2 = New Vector3(StationEcarFast2x, StationEcarFast2y, 30)
        gscef3 = New Vector3(StationEcarFast3x, StationEcarFast3y, 30)
        gscef4 = New Vector3(StationEcarFast4x, StationEcarFast4y, 30)
        gscef5 = New Vector3(StationEcarFast5x, StationEcarFast5y, 30)
        gscef6 = New Vector3(StationEcarFast6x, StationEcarFast6y, 30)
        gscef7 = New Vector3(StationEcarFast7x, StationEcarFast7y, 30)
        gscef8 = New Vector3(StationEcarFast8x, StationEcarFast8y, 30)
        gscef9 = New Vector3(StationEcarFast9x, StationEcarFast9y, 30)
        gscef10 = New Vector3(StationEcarFast10x, StationEcarFast10y, 30)
        gscef11 = New Vector3(StationEcarFast11x, StationEcarFast11y, 30)
        gscef12 = New Vector3(StationEcarFast12x, StationEcarFast12y, 30)
        gscef13 = New Vector3(StationEcarFast13x, StationEcarFast13y, 30)
        gscef14 = New Vector3(StationEcarFast14x, StationEcarFast14y, 30)
        gscef15 = New Vector3(StationEcarFast15x, StationEcarFast15y, 30)
        gscef16 = New Vector3(StationEcarFast16x, StationEcarFast16y, 30)
        gscef17 = New Vector3(StationEcarFast17x, StationEcarFast17y, 30)
        gscef18 = New Vector3(StationEcarFast18x, StationEcarFast18y, 30)
        gscef19 = New Vector3(StationEcarFast19x, StationEcarFast19y, 30)
        gscef20 = New Vector3(StationEcarFast20x, StationEcarFast20y, 30)
        gscef21 = New Vector3(StationEcarFast21x, StationEcarFast21y, 30)
        gscef22 = New Vector3(StationEcarFast22x, StationEcarFast22y, 30)
        gscef23 = New Vector3(StationEcarFast23x, StationEcarFast23y, 30)
        gscef24 = New Vector3(StationEcarFast24x, StationEcarFast24y, 30)
        gscef25 = New Vector3(StationEcarFast25x, StationEcarFast25y, 30)
        ' Methanol positions take STATIONMETHANOL1 to STATIONMETHANOL10, in the same order.
        CoilMethanolPosition = New Vector3(StationMethanol1x, StationMethanol1y, 30)
        CoilMethanolPosition2 = New Vector3(StationMethanol2x, StationMethanol2y, 30)
        CoilMethanolPosition3 = New Vector3(StationMethanol3x, StationMethanol3y, 30)
        CoilMethanolPosition4 = New Vector3(StationMethanol4x, StationMethanol4y, 30)
        CoilMethanolPosition5 = New Vector3(StationMethanol5x, StationMethanol5y, 30)
        CoilMethanolPosition6 = New Vector3(StationMethanol6x, StationMethanol6y, 30)
        CoilMethanolPosition7 = New Vector3(StationMethanol7x, StationMethanol7y, 30)
        CoilMethanolPosition8 = New Vector3(StationMethanol8x, StationMethanol8y, 30)
        CoilMethanolPosition9 = New Vector3(StationMethanol9x, StationMethanol9y, 30)
        ' CoilMethanolPosition10 completes the position sets. Nothing after this line rebuilds any
        ' of them, so the remaining reads cannot change a station position.
        CoilMethanolPosition10 = New Vector3(StationMethanol10x, StationMethanol10y, 30)
        ' The script runs inside the game process, so the main module is the game executable and
        ' this is the folder it was started from.
        GameDirectory = System.IO.Path.GetDirectoryName(System.Diagnostics.Process.GetCurrentProcess.MainModule.FileName)
        ' LOWFUELHINT and METRICUNITS follow the same exact-text rule as the other flags. Because
        ' they are read this late, any earlier numeric failure also leaves them at their earlier
        ' values.
        temp = Settings.GetValue("SETTINGS", "LOWFUELHINT")
        If temp = "True" Then LowFuelHint = True
        If temp = "False" Then LowFuelHint = False
        temp = Settings.GetValue("SETTINGS", "METRICUNITS")
        If temp = "True" Then MetricUnits = True
        If temp = "False" Then MetricUnits = False
        ' Like the gauge entries, the distance-text position is assigned as read, with no explicit
        ' conversion.
        temp = Settings.GetValue("SETTINGS", "DISTANCELEFTX")
        DistanceLeftX = temp
        temp = Settings.GetValue("SETTINGS", "DISTANCELEFTY")
        DistanceLeftY = temp
        temp = Settings.GetValue("SETTINGS", "DISTANCELEFTTEXTSIZE")
        ' The "/" operator is floating-point division, so the file gives the text size as a
        ' whole-number percentage: 35 becomes 0.35 and 150 becomes 1.5. CInt rounds a decimal
        ' entry before the division, so "35.6" becomes 36 and then 0.36.
        DistanceLeftTextSize = CInt(temp) / 100
        ' Same accepted names and E fallback as the other key settings.
        temp = Settings.GetValue("SETTINGS", "TOGGLECOILDISPLAYKEY")
        ' TOGGLECOILDISPLAYKEY uses the same table as the other key settings. It is read only
        ' after every price, range, time and station entry has converted, so its E fallback can
        ' apply only when the load gets this far.
        Select Case temp
            Case "A"
                ToggleCoilDisplayKey = Keys.A
            Case "B"
                ToggleCoilDisplayKey = Keys.B
            Case "C"
                ToggleCoilDisplayKey = Keys.C
            Case "D"
                ToggleCoilDisplayKey = Keys.D
            Case "E"
                ToggleCoilDisplayKey = Keys.E
            Case "F"
                ToggleCoilDisplayKey = Keys.F
            Case "G"
                ToggleCoilDisplayKey = Keys.G
            Case "H"
                ToggleCoilDisplayKey = Keys.H
            Case "I"
                ToggleCoilDisplayKey = Keys.I
            Case "J"
                ToggleCoilDisplayKey = Keys.J
            Case "K"
                ToggleCoilDisplayKey = Keys.K
            Case "L"
                ToggleCoilDisplayKey = Keys.L
            Case "M"
                ToggleCoilDisplayKey = Keys.M
            Case "N"
                ToggleCoilDisplayKey = Keys.N
            Case "O"
                ToggleCoilDisplayKey = Keys.O
            Case "P"
                ToggleCoilDisplayKey = Keys.P
            Case "Q"
                ToggleCoilDisplayKey = Keys.Q
            Case "R"
                ToggleCoilDisplayKey = Keys.R
            Case "S"
                ToggleCoilDisplayKey = Keys.S
            Case "T"
                ToggleCoilDisplayKey = Keys.T
            Case "U"
                ToggleCoilDisplayKey = Keys.U
            Case "V"
                ToggleCoilDisplayKey = Keys.V
            Case "W"
                ToggleCoilDisplayKey = Keys.W
            Case "X"
                ToggleCoilDisplayKey = Keys.X
            Case "Y"
                ToggleCoilDisplayKey = Keys.Y
            Case "Z"
                ToggleCoilDisplayKey = Keys.Z
            Case "F1"
                ToggleCoilDisplayKey = Keys.F1
            Case "F2"
                ToggleCoilDisplayKey = Keys.F2
            Case "F3"
                ToggleCoilDisplayKey = Keys.F3
            Case "F4"
                ToggleCoilDisplayKey = Keys.F4
            Case "F5"
                ToggleCoilDisplayKey = Keys.F5
            Case "F6"
                ToggleCoilDisplayKey = Keys.F6
            Case "F7"
                ToggleCoilDisplayKey = Keys.F7
            Case "F8"
                ToggleCoilDisplayKey = Keys.F8
            Case "F9"
                ToggleCoilDisplayKey = Keys.F9
            Case "F10"
                ToggleCoilDisplayKey = Keys.F10
            Case "F11"
                ToggleCoilDisplayKey = Keys.F11
            Case "F12"
                ToggleCoilDisplayKey = Keys.F12
            Case "1"
                ToggleCoilDisplayKey = Keys.D1
            Case "2"
                ToggleCoilDisplayKey = Keys.D2
            Case "3"
                ToggleCoilDisplayKey = Keys.D3
            Case "4"
                ToggleCoilDisplayKey = Keys.D4
            Case "5"
                ToggleCoilDisplayKey = Keys.D5
            Case "6"
                ToggleCoilDisplayKey = Keys.D6
            Case "7"
                ToggleCoilDisplayKey = Keys.D7
            Case "8"
                ToggleCoilDisplayKey = Keys.D8
            Case "9"
                ToggleCoilDisplayKey = Keys.D9
            Case "0"
                ToggleCoilDisplayKey = Keys.D0
            Case "NumPad1"
                ToggleCoilDisplayKey = Keys.NumPad1
            Case "NumPad2"
                ToggleCoilDisplayKey = Keys.NumPad2
            Case "NumPad3"
                ToggleCoilDisplayKey = Keys.NumPad3
            Case "NumPad4"
                ToggleCoilDisplayKey = Keys.NumPad4
            Case "NumPad5"
                ToggleCoilDisplayKey = Keys.NumPad5
            Case "NumPad6"
                ToggleCoilDisplayKey = Keys.NumPad6
            Case "NumPad7"
                ToggleCoilDisplayKey = Keys.NumPad7
            Case "NumPad8"
                ToggleCoilDisplayKey = Keys.NumPad8
            Case "NumPad9"
                ToggleCoilDisplayKey = Keys.NumPad9
            Case "NumPad0"
                ToggleCoilDisplayKey = Keys.NumPad0
            Case "Enter"
                ToggleCoilDisplayKey = Keys.Enter
            Case "Return"
                ToggleCoilDisplayKey = Keys.Enter
            Case "Back"
                ToggleCoilDisplayKey = Keys.Back
            Case Else
                ToggleCoilDisplayKey = Keys.E
        End Select
        ' The COILKEY entry is stored in AutopilotKey. The accepted names and the E fallback are
        ' the same as for the other key settings.
        temp = Settings.GetValue("SETTINGS", "COILKEY")
        ' Example: COILKEY set to NumPad5 makes AutopilotKey Keys.NumPad5. An unlisted name such
        ' as "Space" makes it E, and lowercase "numpad5" does the same under a binary comparison.
        Select Case temp
            Case "A"
                AutopilotKey = Keys.A
            Case "B"
                AutopilotKey = Keys.B
            Case "C"
                AutopilotKey = Keys.C
            Case "D"
                AutopilotKey = Keys.D
            Case "E"
                AutopilotKey = Keys.E
            Case "F"
                AutopilotKey = Keys.F
            Case "G"
                AutopilotKey = Keys.G
            Case "H"
                AutopilotKey = Keys.H
            Case "I"
                AutopilotKey = Keys.I
            Case "J"
                AutopilotKey = Keys.J
            Case "K"
                AutopilotKey = Keys.K
            Case "L"
                AutopilotKey = Keys.L
            Case "M"
                AutopilotKey = Keys.M
            Case "N"
                AutopilotKey = Keys.N
            Case "O"
                AutopilotKey = Keys.O
            Case "P"
                AutopilotKey = Keys.P
            Case "Q"
                AutopilotKey = Keys.Q
            Case "R"
                AutopilotKey = Keys.R
            Case "S"
                AutopilotKey = Keys.S
            Case "T"
                AutopilotKey = Keys.T
            Case "U"
                AutopilotKey = Keys.U
            Case "V"
                AutopilotKey = Keys.V
            Case "W"
                AutopilotKey = Keys.W
            Case "X"
                AutopilotKey = Keys.X
            Case "Y"
                AutopilotKey = Keys.Y
            Case "Z"
                AutopilotKey = Keys.Z
            Case "F1"
                AutopilotKey = Keys.F1
            Case "F2"
                AutopilotKey = Keys.F2
            Case "F3"
                AutopilotKey = Keys.F3
            Case "F4"
                AutopilotKey = Keys.F4
            Case "F5"
                AutopilotKey = Keys.F5
            Case "F6"
                AutopilotKey = Keys.F6
            Case "F7"
                AutopilotKey = Keys.F7
            Case "F8"
                AutopilotKey = Keys.F8
            Case "F9"
                AutopilotKey = Keys.F9
            Case "F10"
                AutopilotKey = Keys.F10
            Case "F11"
                AutopilotKey = Keys.F11
            Case "F12"
                AutopilotKey = Keys.F12
            Case "1"
                AutopilotKey = Keys.D1
            Case "2"
                AutopilotKey = Keys.D2
            Case "3"
                AutopilotKey = Keys.D3
            Case "4"
                AutopilotKey = Keys.D4
            Case "5"
                AutopilotKey = Keys.D5
            Case "6"
                AutopilotKey = Keys.D6
            Case "7"
                AutopilotKey = Keys.D7
            Case "8"
                AutopilotKey = Keys.D8
            Case "9"
                AutopilotKey = Keys.D9
            Case "0"
                AutopilotKey = Keys.D0
            Case "NumPad1"
                AutopilotKey = Keys.NumPad1
            Case "NumPad2"
                AutopilotKey = Keys.NumPad2
            Case "NumPad3"
                AutopilotKey = Keys.NumPad3
            Case "NumPad4"
                AutopilotKey = Keys.NumPad4
            Case "NumPad5"
                AutopilotKey = Keys.NumPad5
            Case "NumPad6"
                AutopilotKey = Keys.NumPad6
            Case "NumPad7"
                AutopilotKey = Keys.NumPad7
            Case "NumPad8"
                AutopilotKey = Keys.NumPad8
            Case "NumPad9"
                AutopilotKey = Keys.NumPad9
            Case "NumPad0"
                AutopilotKey = Keys.NumPad0
            Case "Enter"
                AutopilotKey = Keys.Enter
            Case "Return"
                AutopilotKey = Keys.Enter
            Case "Back"
                AutopilotKey = Keys.Back
            Case Else
                AutopilotKey = Keys.E
        End Select
        ' The coil display position is also assigned as read, so its interpretation depends on the
        ' fields' declared types.
        temp = Settings.GetValue("SETTINGS", "COILDISPLAYX")
        ' CoilDisplayX and CoilDisplayY follow the same rule as GaugeX. A numeric field converts
        ' at run time and throws on non-numeric text; a String field keeps the text as written.
        CoilDisplayX = temp
        temp = Settings.GetValue("SETTINGS", "COILDISPLAYY")
        CoilDisplayY = temp
        ' Coil model names are kept as plain strings, like the add-on model names above.
        temp = Settings.GetValue("SETTINGS", "COILMODEL1")
        ' The three coil model names are plain string assignments like the add-on names. They
        ' cannot throw and are stored even when blank.
        CoilModel1 = temp
        temp = Settings.GetValue("SETTINGS", "COILMODEL2")
        CoilModel2 = temp
        temp = Settings.GetValue("SETTINGS", "COILMODEL3")
        CoilModel3 = temp
        ' The ratio and battery-level entries are assigned as read, without explicit conversion.
        temp = Settings.GetValue("SETTINGS", "HYBRIDFUELTOBATTERYRATIO")
        ' If HybridFuelToBatteryRatio is numeric, text that is not a number throws at this
        ' assignment, and settingsloaded is not set. The same holds for each ratio and level field
        ' below. If these fields are strings, the text is kept unchanged and no check is made
        ' here.
        HybridFuelToBatteryRatio = temp
        temp = Settings.GetValue("SETTINGS", "HYBRIDMILDTOFULLACCELERATIONRATIO")
        HybridMildToFullAccelerationRatio = temp
        temp = Settings.GetValue("SETTINGS", "ECARGAINTOSPENDRATIO")
        EcarGainToSpendRatio = temp
        temp = Settings.GetValue("SETTINGS", "ECARELECTRICTOMECHANICBRAKINGRATIO")
        EcarElectricToMechanicBrakingRatio = temp
        temp = Settings.GetValue("SETTINGS", "HYBRIDPOWERASSESTMODEBATTERYLEVEL")
        ' HYBRIDPOWERASSESTMODEBATTERYLEVEL is the last entry read. Its value is stored only when
        ' every earlier read and conversion in the method succeeded.
        HybridPowerAssestModeBatteryLevel = temp
        ' This flag is set only if every read and conversion above finished without throwing. A
        ' bad number in the file ends the method before this line. The flag then stays False, and
        ' every field after the failing entry keeps the value it had before this call.
        settingsloaded = True
    End Sub
End Class
