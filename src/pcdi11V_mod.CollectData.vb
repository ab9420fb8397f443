Partial Module pcdi11V_mod

    ''' <summary>
    ''' Rebuilds avrDataString from the Form1 fields, with one line for each key from 00 to 2d, 46
    ''' lines in all. Each line is the key, a colon, a space, the values separated by single spaces,
    ''' a space, the name in angle brackets, and CR LF. WriteButton_Click calls this just before
    ''' ConvertAvrStringToEepData_pcdi11V, which reads the same shared string, so the text must be
    ''' complete when this returns.
    ''' </summary>
    Public Sub CollectData_pcdi11v()

        avrDataString = "00: " & vbCrLf
        ' The device line is a fixed literal. AvrDeviceVerTxt, which ReadButton_Click takes from
        ' the first answer line, is not used here.
        avrDataString = avrDataString & "01: " & "PCDI-11V" & " <device ver>" & vbCrLf
        avrDataString = avrDataString & "02: " & AvrBootVer & " <boot ver>" & vbCrLf
        avrDataString = avrDataString & "03: " & AvrSoftwareVer & " <software ver>" & vbCrLf
        avrDataString = avrDataString & "04: " & AvrDataVer & " <data ver>" & vbCrLf

        ' Multiplying by 10 and then dividing by 10 gives back the same number, so the written
        ' text is just the control value as CStr formats it. CStr follows the current culture, so
        ' a fractional angle such as 12.5 may be written as "12,5".
        Dim x As String = CStr((Form1.StaticAngle.Value * 10) / 10)
        avrDataString = avrDataString & "05: " & x & " <static angle>" & vbCrLf
        ' Boxes without decimals give plain whole-number text. A rev limit of 12000 yields the
        ' line "06: 12000 <rev limit>".
        x = CStr(Form1.RevLimit.Value)
        avrDataString = avrDataString & "06: " & x & " <rev limit>" & vbCrLf

        x = CStr(Form1.DelayComp.Value)
        avrDataString = avrDataString & "07: " & x & " <delay comp>" & vbCrLf

        x = CStr(Form1.PulsesPerRev.Value)
        avrDataString = avrDataString & "08: " & x & " <pulse per rev>" & vbCrLf

        ' The ignition setting number is a single value from 0 to 255 and is written the same way
        ' as the lines above it.
        x = CStr(Form1.IgnMap.Value)
        avrDataString = avrDataString & "09: " & x & " <ign setting nr>" & vbCrLf

        ' The locals x through x12 are shared by every block below. Each block reassigns every
        ' variable it joins before joining it, so no value carries over from an earlier row. A new
        ' block must keep to that rule.
        x = CStr(Form1.Ign1Tps1Angle1.Value)
        ' The ignition angle boxes keep one decimal, like row 05, so their text depends on the
        ' current culture in the same way. An angle of 7.5 under a comma culture becomes "7,5",
        ' and the line still splits into twelve fields, because a comma is not a space.
        Dim x2 As String = CStr(Form1.Ign1Tps1Angle2.Value)
        Dim x3 As String = CStr(Form1.Ign1Tps1Angle3.Value)
        Dim x4 As String = CStr(Form1.Ign1Tps1Angle4.Value)
        Dim x5 As String = CStr(Form1.Ign1Tps1Angle5.Value)
        Dim x6 As String = CStr(Form1.Ign1Tps1Angle6.Value)
        Dim x7 As String = CStr(Form1.Ign1Tps1Angle7.Value)
        Dim x8 As String = CStr(Form1.Ign1Tps1Angle8.Value)
        Dim x9 As String = CStr(Form1.Ign1Tps1Angle9.Value)
        Dim x10 As String = CStr(Form1.Ign1Tps1Angle10.Value)
        Dim x11 As String = CStr(Form1.Ign1Tps1Angle11.Value)
        Dim x12 As String = CStr(Form1.Ign1Tps1Angle12.Value)
        ' Ignition rows 0a to 0f always hold 12 angles each, in two alternating maps, #1 then #2,
        ' for the TPS bands 0-33%, 66% and 100%. Because values are separated only by spaces, a
        ' value containing a space would shift every field after it on the line.
        avrDataString = avrDataString & "0a: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " " & x9 & " " & x10 & " " & x11 & " " & x12 & " <ign angle #1 TPS 0-33%>" & vbCrLf

        ' Only the map number differs from 0a. Reading the twelve boxes in column order 1 to 12 is
        ' what keeps each value in its own field.
        x = CStr(Form1.Ign2Tps1Angle1.Value)
        x2 = CStr(Form1.Ign2Tps1Angle2.Value)
        x3 = CStr(Form1.Ign2Tps1Angle3.Value)
        x4 = CStr(Form1.Ign2Tps1Angle4.Value)
        x5 = CStr(Form1.Ign2Tps1Angle5.Value)
        x6 = CStr(Form1.Ign2Tps1Angle6.Value)
        x7 = CStr(Form1.Ign2Tps1Angle7.Value)
        x8 = CStr(Form1.Ign2Tps1Angle8.Value)
        x9 = CStr(Form1.Ign2Tps1Angle9.Value)
        x10 = CStr(Form1.Ign2Tps1Angle10.Value)
        x11 = CStr(Form1.Ign2Tps1Angle11.Value)
        x12 = CStr(Form1.Ign2Tps1Angle12.Value)
        avrDataString = avrDataString & "0b: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " " & x9 & " " & x10 & " " & x11 & " " & x12 & " <ign angle #2 TPS 0-33%>" & vbCrLf

        x = CStr(Form1.Ign1Tps2Angle1.Value)
        x2 = CStr(Form1.Ign1Tps2Angle2.Value)
        x3 = CStr(Form1.Ign1Tps2Angle3.Value)
        x4 = CStr(Form1.Ign1Tps2Angle4.Value)
        x5 = CStr(Form1.Ign1Tps2Angle5.Value)
        x6 = CStr(Form1.Ign1Tps2Angle6.Value)
        x7 = CStr(Form1.Ign1Tps2Angle7.Value)
        x8 = CStr(Form1.Ign1Tps2Angle8.Value)
        x9 = CStr(Form1.Ign1Tps2Angle9.Value)
        x10 = CStr(Form1.Ign1Tps2Angle10.Value)
        x11 = CStr(Form1.Ign1Tps2Angle11.Value)
        x12 = CStr(Form1.Ign1Tps2Angle12.Value)
        avrDataString = avrDataString & "0c: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " " & x9 & " " & x10 & " " & x11 & " " & x12 & " <ign angle #1 TPS 66%>" & vbCrLf

        x = CStr(Form1.Ign2Tps2Angle1.Value)
        x2 = CStr(Form1.Ign2Tps2Angle2.Value)
        x3 = CStr(Form1.Ign2Tps2Angle3.Value)
        x4 = CStr(Form1.Ign2Tps2Angle4.Value)
        x5 = CStr(Form1.Ign2Tps2Angle5.Value)
        x6 = CStr(Form1.Ign2Tps2Angle6.Value)
        x7 = CStr(Form1.Ign2Tps2Angle7.Value)
        x8 = CStr(Form1.Ign2Tps2Angle8.Value)
        x9 = CStr(Form1.Ign2Tps2Angle9.Value)
        x10 = CStr(Form1.Ign2Tps2Angle10.Value)
        x11 = CStr(Form1.Ign2Tps2Angle11.Value)
        x12 = CStr(Form1.Ign2Tps2Angle12.Value)
        avrDataString = avrDataString & "0d: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " " & x9 & " " & x10 & " " & x11 & " " & x12 & " <ign angle #2 TPS 66%>" & vbCrLf

        x = CStr(Form1.Ign1Tps3Angle1.Value)
        x2 = CStr(Form1.Ign1Tps3Angle2.Value)
        x3 = CStr(Form1.Ign1Tps3Angle3.Value)
        x4 = CStr(Form1.Ign1Tps3Angle4.Value)
        x5 = CStr(Form1.Ign1Tps3Angle5.Value)
        x6 = CStr(Form1.Ign1Tps3Angle6.Value)
        x7 = CStr(Form1.Ign1Tps3Angle7.Value)
        x8 = CStr(Form1.Ign1Tps3Angle8.Value)
        x9 = CStr(Form1.Ign1Tps3Angle9.Value)
        x10 = CStr(Form1.Ign1Tps3Angle10.Value)
        x11 = CStr(Form1.Ign1Tps3Angle11.Value)
        x12 = CStr(Form1.Ign1Tps3Angle12.Value)
        avrDataString = avrDataString & "0e: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " " & x9 & " " & x10 & " " & x11 & " " & x12 & " <ign angle #1 TPS 100%>" & vbCrLf

        x = CStr(Form1.Ign2Tps3Angle1.Value)
        x2 = CStr(Form1.Ign2Tps3Angle2.Value)
        x3 = CStr(Form1.Ign2Tps3Angle3.Value)
        x4 = CStr(Form1.Ign2Tps3Angle4.Value)
        x5 = CStr(Form1.Ign2Tps3Angle5.Value)
        x6 = CStr(Form1.Ign2Tps3Angle6.Value)
        x7 = CStr(Form1.Ign2Tps3Angle7.Value)
        x8 = CStr(Form1.Ign2Tps3Angle8.Value)
        x9 = CStr(Form1.Ign2Tps3Angle9.Value)
        x10 = CStr(Form1.Ign2Tps3Angle10.Value)
        x11 = CStr(Form1.Ign2Tps3Angle11.Value)
        x12 = CStr(Form1.Ign2Tps3Angle12.Value)
        avrDataString = avrDataString & "0f: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " " & x9 & " " & x10 & " " & x11 & " " & x12 & " <ign angle #2 TPS 100%>" & vbCrLf

        ' Rpm boxes have no decimals and go up to 25500, so their text carries no decimal
        ' separator that could change with culture.
        x = CStr(Form1.Ign1Tps1Rpm1.Value)
        x2 = CStr(Form1.Ign1Tps1Rpm2.Value)
        x3 = CStr(Form1.Ign1Tps1Rpm3.Value)
        x4 = CStr(Form1.Ign1Tps1Rpm4.Value)
        x5 = CStr(Form1.Ign1Tps1Rpm5.Value)
        x6 = CStr(Form1.Ign1Tps1Rpm6.Value)
        x7 = CStr(Form1.Ign1Tps1Rpm7.Value)
        x8 = CStr(Form1.Ign1Tps1Rpm8.Value)
        x9 = CStr(Form1.Ign1Tps1Rpm9.Value)
        x10 = CStr(Form1.Ign1Tps1Rpm10.Value)
        x11 = CStr(Form1.Ign1Tps1Rpm11.Value)
        x12 = CStr(Form1.Ign1Tps1Rpm12.Value)
        ' Rows 10 to 15 hold the 12 rpm points for each map and band, in the same order as the
        ' angle rows 0a to 0f. Row 10 matches 0a, row 11 matches 0b, and so on.
        avrDataString = avrDataString & "10: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " " & x9 & " " & x10 & " " & x11 & " " & x12 & " <ign Rpm #1 TPS 0-33%>" & vbCrLf

        x = CStr(Form1.Ign2Tps1Rpm1.Value)
        x2 = CStr(Form1.Ign2Tps1Rpm2.Value)
        x3 = CStr(Form1.Ign2Tps1Rpm3.Value)
        x4 = CStr(Form1.Ign2Tps1Rpm4.Value)
        x5 = CStr(Form1.Ign2Tps1Rpm5.Value)
        x6 = CStr(Form1.Ign2Tps1Rpm6.Value)
        x7 = CStr(Form1.Ign2Tps1Rpm7.Value)
        x8 = CStr(Form1.Ign2Tps1Rpm8.Value)
        x9 = CStr(Form1.Ign2Tps1Rpm9.Value)
        x10 = CStr(Form1.Ign2Tps1Rpm10.Value)
        x11 = CStr(Form1.Ign2Tps1Rpm11.Value)
        x12 = CStr(Form1.Ign2Tps1Rpm12.Value)
        avrDataString = avrDataString & "11: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " " & x9 & " " & x10 & " " & x11 & " " & x12 & " <ign Rpm #2 TPS 0-33%>" & vbCrLf

        x = CStr(Form1.Ign1Tps2Rpm1.Value)
        x2 = CStr(Form1.Ign1Tps2Rpm2.Value)
        x3 = CStr(Form1.Ign1Tps2Rpm3.Value)
        x4 = CStr(Form1.Ign1Tps2Rpm4.Value)
        x5 = CStr(Form1.Ign1Tps2Rpm5.Value)
        x6 = CStr(Form1.Ign1Tps2Rpm6.Value)
        x7 = CStr(Form1.Ign1Tps2Rpm7.Value)
        x8 = CStr(Form1.Ign1Tps2Rpm8.Value)
        x9 = CStr(Form1.Ign1Tps2Rpm9.Value)
        x10 = CStr(Form1.Ign1Tps2Rpm10.Value)
        x11 = CStr(Form1.Ign1Tps2Rpm11.Value)
        x12 = CStr(Form1.Ign1Tps2Rpm12.Value)
        avrDataString = avrDataString & "12: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " " & x9 & " " & x10 & " " & x11 & " " & x12 & " <ign Rpm #1 TPS 66%>" & vbCrLf

        x = CStr(Form1.Ign2Tps2Rpm1.Value)
        x2 = CStr(Form1.Ign2Tps2Rpm2.Value)
        x3 = CStr(Form1.Ign2Tps2Rpm3.Value)
        x4 = CStr(Form1.Ign2Tps2Rpm4.Value)
        x5 = CStr(Form1.Ign2Tps2Rpm5.Value)
        x6 = CStr(Form1.Ign2Tps2Rpm6.Value)
        x7 = CStr(Form1.Ign2Tps2Rpm7.Value)
        x8 = CStr(Form1.Ign2Tps2Rpm8.Value)
        x9 = CStr(Form1.Ign2Tps2Rpm9.Value)
        x10 = CStr(Form1.Ign2Tps2Rpm10.Value)
        x11 = CStr(Form1.Ign2Tps2Rpm11.Value)
        x12 = CStr(Form1.Ign2Tps2Rpm12.Value)
        avrDataString = avrDataString & "13: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " " & x9 & " " & x10 & " " & x11 & " " & x12 & " <ign Rpm #2 TPS 66%>" & vbCrLf

        x = CStr(Form1.Ign1Tps3Rpm1.Value)
        x2 = CStr(Form1.Ign1Tps3Rpm2.Value)
        x3 = CStr(Form1.Ign1Tps3Rpm3.Value)
        x4 = CStr(Form1.Ign1Tps3Rpm4.Value)
        x5 = CStr(Form1.Ign1Tps3Rpm5.Value)
        x6 = CStr(Form1.Ign1Tps3Rpm6.Value)
        x7 = CStr(Form1.Ign1Tps3Rpm7.Value)
        x8 = CStr(Form1.Ign1Tps3Rpm8.Value)
        x9 = CStr(Form1.Ign1Tps3Rpm9.Value)
        x10 = CStr(Form1.Ign1Tps3Rpm10.Value)
        x11 = CStr(Form1.Ign1Tps3Rpm11.Value)
        x12 = CStr(Form1.Ign1Tps3Rpm12.Value)
        avrDataString = avrDataString & "14: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " " & x9 & " " & x10 & " " & x11 & " " & x12 & " <ign Rpm #1 TPS 100%>" & vbCrLf

        x = CStr(Form1.Ign2Tps3Rpm1.Value)
        x2 = CStr(Form1.Ign2Tps3Rpm2.Value)
        x3 = CStr(Form1.Ign2Tps3Rpm3.Value)
        x4 = CStr(Form1.Ign2Tps3Rpm4.Value)
        x5 = CStr(Form1.Ign2Tps3Rpm5.Value)
        x6 = CStr(Form1.Ign2Tps3Rpm6.Value)
        x7 = CStr(Form1.Ign2Tps3Rpm7.Value)
        x8 = CStr(Form1.Ign2Tps3Rpm8.Value)
        x9 = CStr(Form1.Ign2Tps3Rpm9.Value)
        x10 = CStr(Form1.Ign2Tps3Rpm10.Value)
        x11 = CStr(Form1.Ign2Tps3Rpm11.Value)
        x12 = CStr(Form1.Ign2Tps3Rpm12.Value)
        avrDataString = avrDataString & "15: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " " & x9 & " " & x10 & " " & x11 & " " & x12 & " <ign Rpm #2 TPS 100%>" & vbCrLf

        ' There are only two counts, so the line has exactly two values. Counts of 12 and 8 give
        ' "16: 12 8 <nr ign points>".
        x = CStr(Form1.IgnMap1Points.Value)
        x2 = CStr(Form1.IgnMap2Points.Value)
        ' These are the point counts for ignition maps 1 and 2. The angle and rpm rows above
        ' always write all 12 values, whatever these counts are.
        avrDataString = avrDataString & "16: " & x & " " & x2 & " <nr ign points>" & vbCrLf

        ' Checkboxes are written as 0 or 1. CStr on a Boolean would give "True" or "False"
        ' instead.
        x = "0"
        If Form1.TpsEnable.Checked = True Then x = "1"
        ' If the box is unchecked, x keeps the "0" set just above, and the line reads "17: 0
        ' <enable TPS>".
        avrDataString = avrDataString & "17: " & x & " <enable TPS>" & vbCrLf

        ' The closed-throttle value is written before the open value. Row 19 follows it.
        x = CStr(Form1.TpsClose.Value)
        avrDataString = avrDataString & "18: " & x & " <TPS close>" & vbCrLf

        x = CStr(Form1.TpsOpen.Value)
        avrDataString = avrDataString & "19: " & x & " <TPS open>" & vbCrLf

        ' Kill time is a whole number from 0 to 2550, written as a single value.
        x = CStr(Form1.ShiftKillTime.Value)
        avrDataString = avrDataString & "1a: " & x & " <kill time>" & vbCrLf

        x = "0"
        If Form1.IgnMapSw.Checked = True Then x = "1"
        avrDataString = avrDataString & "1b: " & x & " <ign sw>" & vbCrLf

        ' This works the same way as the static angle on row 05. The text is the control value,
        ' formatted with the current culture.
        x = CStr((Form1.Advance.Value * 10) / 10)
        ' A negative advance keeps its minus sign, so -2.5 gives "1c: -2.5 <advance>" in a culture
        ' whose decimal separator is a point.
        avrDataString = avrDataString & "1c: " & x & " <advance>" & vbCrLf

        ' The four power-jet values sit in a fixed order on one line: on rpm, off rpm, on TPS, off
        ' TPS.
        x = CStr(Form1.PowerJet1OnRpm.Value)
        ' The two rpm values may go as low as -12800 and the two TPS values as low as -128. Each
        ' is written with its sign, and the sign does not add a space, so the line still splits
        ' into four fields.
        x2 = CStr(Form1.PowerJet1OffRpm.Value)
        x3 = CStr(Form1.PowerJet1OnTps.Value)
        x4 = CStr(Form1.PowerJet1OffTps.Value)
        avrDataString = avrDataString & "1d: " & x & " " & x2 & " " & x3 & " " & x4 & " <power jet>" & vbCrLf

        x = CStr(Form1.PvMap.Value)
        avrDataString = avrDataString & "1e: " & x & " <pv setting nr>" & vbCrLf

        x = CStr(Form1.PvClosePosition.Value)
        avrDataString = avrDataString & "1f: " & x & " <pv close>" & vbCrLf

        x = CStr(Form1.PvOpenPosition.Value)
        avrDataString = avrDataString & "20: " & x & " <pv open>" & vbCrLf

        x = CStr(Form1.PvDeviation.Value)
        avrDataString = avrDataString & "21: " & x & " <pv deviation>" & vbCrLf

        x = "0"
        If Form1.PowerUpTest.Checked = True Then x = "1"
        avrDataString = avrDataString & "22: " & x & " <pv test>" & vbCrLf

        ' There are five point counts, one for each power-valve map. The angle and rpm rows below
        ' always write all 8 values, whatever these counts are.
        x = CStr(Form1.PvMap1Points.Value)
        x2 = CStr(Form1.PvMap2Points.Value)
        x3 = CStr(Form1.PvMap3Points.Value)
        x4 = CStr(Form1.PvMap4Points.Value)
        x5 = CStr(Form1.PvMap5Points.Value)
        ' The five counts are joined in map order. Counts of 8, 8, 6, 4 and 2 give "23: 8 8 6 4 2
        ' <nr pv points>".
        avrDataString = avrDataString & "23: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " <nr pv points>" & vbCrLf

        ' Rows 24 to 28 hold 8 angles for power-valve maps 1 to 5.
        x = CStr(Form1.Pv1Angle1.Value)
        x2 = CStr(Form1.Pv1Angle2.Value)
        x3 = CStr(Form1.Pv1Angle3.Value)
        x4 = CStr(Form1.Pv1Angle4.Value)
        x5 = CStr(Form1.Pv1Angle5.Value)
        x6 = CStr(Form1.Pv1Angle6.Value)
        x7 = CStr(Form1.Pv1Angle7.Value)
        x8 = CStr(Form1.Pv1Angle8.Value)
        avrDataString = avrDataString & "24: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " <pv angle #1>" & vbCrLf

        x = CStr(Form1.Pv2Angle1.Value)
        x2 = CStr(Form1.Pv2Angle2.Value)
        x3 = CStr(Form1.Pv2Angle3.Value)
        x4 = CStr(Form1.Pv2Angle4.Value)
        x5 = CStr(Form1.Pv2Angle5.Value)
        x6 = CStr(Form1.Pv2Angle6.Value)
        x7 = CStr(Form1.Pv2Angle7.Value)
        x8 = CStr(Form1.Pv2Angle8.Value)
        avrDataString = avrDataString & "25: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " <pv angle #2>" & vbCrLf

        x = CStr(Form1.Pv3Angle1.Value)
        x2 = CStr(Form1.Pv3Angle2.Value)
        x3 = CStr(Form1.Pv3Angle3.Value)
        x4 = CStr(Form1.Pv3Angle4.Value)
        x5 = CStr(Form1.Pv3Angle5.Value)
        x6 = CStr(Form1.Pv3Angle6.Value)
        x7 = CStr(Form1.Pv3Angle7.Value)
        x8 = CStr(Form1.Pv3Angle8.Value)
        avrDataString = avrDataString & "26: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " <pv angle #3>" & vbCrLf

        x = CStr(Form1.Pv4Angle1.Value)
        x2 = CStr(Form1.Pv4Angle2.Value)
        x3 = CStr(Form1.Pv4Angle3.Value)
        x4 = CStr(Form1.Pv4Angle4.Value)
        x5 = CStr(Form1.Pv4Angle5.Value)
        x6 = CStr(Form1.Pv4Angle6.Value)
        x7 = CStr(Form1.Pv4Angle7.Value)
        x8 = CStr(Form1.Pv4Angle8.Value)
        avrDataString = avrDataString & "27: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " <pv angle #4>" & vbCrLf

        ' Map 5 angles fill the last angle line, 28. Its boxes take whole numbers from 0 to 255,
        ' so each field is plain digits.
        x = CStr(Form1.Pv5Angle1.Value)
        x2 = CStr(Form1.Pv5Angle2.Value)
        x3 = CStr(Form1.Pv5Angle3.Value)
        x4 = CStr(Form1.Pv5Angle4.Value)
        x5 = CStr(Form1.Pv5Angle5.Value)
        x6 = CStr(Form1.Pv5Angle6.Value)
        x7 = CStr(Form1.Pv5Angle7.Value)
        x8 = CStr(Form1.Pv5Angle8.Value)
        avrDataString = avrDataString & "28: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " <pv angle #5>" & vbCrLf

        ' Rows 29 to 2d hold 8 rpm points for power-valve maps 1 to 5, in the same map order as
        ' rows 24 to 28. Row 2d is the last key in the record.
        x = CStr(Form1.Pv1Rpm1.Value)
        ' Power-valve rpm boxes, like the ignition rpm boxes, take whole numbers up to 25500.
        x2 = CStr(Form1.Pv1Rpm2.Value)
        x3 = CStr(Form1.Pv1Rpm3.Value)
        x4 = CStr(Form1.Pv1Rpm4.Value)
        x5 = CStr(Form1.Pv1Rpm5.Value)
        x6 = CStr(Form1.Pv1Rpm6.Value)
        x7 = CStr(Form1.Pv1Rpm7.Value)
        x8 = CStr(Form1.Pv1Rpm8.Value)
        avrDataString = avrDataString & "29: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " <pv rev #1>" & vbCrLf

        x = CStr(Form1.Pv2Rpm1.Value)
        x2 = CStr(Form1.Pv2Rpm2.Value)
        x3 = CStr(Form1.Pv2Rpm3.Value)
        x4 = CStr(Form1.Pv2Rpm4.Value)
        x5 = CStr(Form1.Pv2Rpm5.Value)
        x6 = CStr(Form1.Pv2Rpm6.Value)
        x7 = CStr(Form1.Pv2Rpm7.Value)
        x8 = CStr(Form1.Pv2Rpm8.Value)
        avrDataString = avrDataString & "2a: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " <pv rev #2>" & vbCrLf

        x = CStr(Form1.Pv3Rpm1.Value)
        x2 = CStr(Form1.Pv3Rpm2.Value)
        x3 = CStr(Form1.Pv3Rpm3.Value)
        x4 = CStr(Form1.Pv3Rpm4.Value)
        x5 = CStr(Form1.Pv3Rpm5.Value)
        x6 = CStr(Form1.Pv3Rpm6.Value)
        x7 = CStr(Form1.Pv3Rpm7.Value)
        x8 = CStr(Form1.Pv3Rpm8.Value)
        avrDataString = avrDataString & "2b: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " <pv rev #3>" & vbCrLf

        x = CStr(Form1.Pv4Rpm1.Value)
        x2 = CStr(Form1.Pv4Rpm2.Value)
        x3 = CStr(Form1.Pv4Rpm3.Value)
        x4 = CStr(Form1.Pv4Rpm4.Value)
        x5 = CStr(Form1.Pv4Rpm5.Value)
        x6 = CStr(Form1.Pv4Rpm6.Value)
        x7 = CStr(Form1.Pv4Rpm7.Value)
        x8 = CStr(Form1.Pv4Rpm8.Value)
        avrDataString = avrDataString & "2c: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " <pv rev #4>" & vbCrLf

        x = CStr(Form1.Pv5Rpm1.Value)
        x2 = CStr(Form1.Pv5Rpm2.Value)
        x3 = CStr(Form1.Pv5Rpm3.Value)
        x4 = CStr(Form1.Pv5Rpm4.Value)
        x5 = CStr(Form1.Pv5Rpm5.Value)
        x6 = CStr(Form1.Pv5Rpm6.Value)
        x7 = CStr(Form1.Pv5Rpm7.Value)
        x8 = CStr(Form1.Pv5Rpm8.Value)
        avrDataString = avrDataString & "2d: " & x & " " & x2 & " " & x3 & " " & x4 & " " & x5 & " " & x6 & " " _
               & x7 & " " & x8 & " <pv rev #5>" & vbCrLf

    End Sub

End Module
