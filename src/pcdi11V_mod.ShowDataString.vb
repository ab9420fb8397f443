' Copies the settings held in the text string avrDataString into the controls of Form1, one value
' at a time. Each value is located with GetDataPosition, using a tag such as "05:" plus an index.
' Its span is then sized with GetDataLength from that position and cut out with Substring. Single
' values use index 0, while table rows reuse one tag with indexes 0 to 4, 0 to 7 or 0 to 11. The
' module-level flag dataError is cleared first and tested only after the last read, so the user
' sees at most one message per call. The sub reads avrDataString but never changes it.
Partial Module pcdi11V_mod


    '============================================================================================
    'Various functions
    '============================================================================================								
    '************************************************************************************************
    '------------------------------------------------------------------------------------------------
    Public Sub ShowDataString_pcdi11v()

        ' Loop counter for the table rows; Byte is wide enough because the largest bound used is
        ' 11. It is passed straight through as the index argument of GetDataPosition.
        Dim j As Byte
        ' Both names are UInteger here, since VB applies the trailing As clause to every name in
        ' the list. Substring takes Integer arguments, so each value is narrowed on use, and
        ' anything above Integer.MaxValue would raise an OverflowException.
        Dim dPos, dLen As UInteger

        ' The flag is cleared before any read, and this sub never sets it itself. A value of 1 at
        ' the end can therefore only come from work done during the reads below, not from an
        ' earlier call.
        dataError = 0

        ' Every field uses the same three-step pattern, and both dPos and dLen are reassigned
        ' before each Substring, so no value from an earlier field is reused. For example, a
        ' position of 4 and a length of 3 copy the zero-based characters 4, 5 and 6. If position
        ' plus length runs past the end of the string, Substring throws and the sub stops, leaving
        ' earlier controls already updated.
        dPos = GetDataPosition(avrDataString, "05:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.StaticAngle.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "06:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.RevLimit.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "07:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.DelayComp.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "08:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.PulsesPerRev.Text = avrDataString.Substring(dPos, dLen)
        ' Tags 05 through 09 each feed one text box, and each is read with index 0. The text goes
        ' in as is, with no trimming or numeric parsing here.
        dPos = GetDataPosition(avrDataString, "09:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.IgnMap.Text = avrDataString.Substring(dPos, dLen)

        ' The tag "0a:" is queried with indexes 0 through 11. Each index goes to the control
        ' numbered one higher, so index 0 fills Ign1Tps1Angle1 and index 11 fills Ign1Tps1Angle12.
        For j = 0 To 11
            dPos = GetDataPosition(avrDataString, "0a:", j)
            dLen = GetDataLength(avrDataString, dPos)
            ' Each pass tests all twelve conditions, but only the one equal to j assigns. To add a
            ' thirteenth column, raise the loop bound and add a matching branch. Raising only the
            ' bound would still read the extra value but show it nowhere.
            If j = 0 Then Form1.Ign1Tps1Angle1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Ign1Tps1Angle2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Ign1Tps1Angle3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Ign1Tps1Angle4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Ign1Tps1Angle5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Ign1Tps1Angle6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Ign1Tps1Angle7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Ign1Tps1Angle8.Text = avrDataString.Substring(dPos, dLen)
            If j = 8 Then Form1.Ign1Tps1Angle9.Text = avrDataString.Substring(dPos, dLen)
            If j = 9 Then Form1.Ign1Tps1Angle10.Text = avrDataString.Substring(dPos, dLen)
            If j = 10 Then Form1.Ign1Tps1Angle11.Text = avrDataString.Substring(dPos, dLen)
            If j = 11 Then Form1.Ign1Tps1Angle12.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' The angle tags alternate between Ign1 and Ign2 for each Tps number. 0a and 0b are Tps1,
        ' 0c and 0d are Tps2, and 0e and 0f are Tps3. Keep that pairing if tags are renumbered.
        For j = 0 To 11
            dPos = GetDataPosition(avrDataString, "0b:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Ign2Tps1Angle1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Ign2Tps1Angle2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Ign2Tps1Angle3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Ign2Tps1Angle4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Ign2Tps1Angle5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Ign2Tps1Angle6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Ign2Tps1Angle7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Ign2Tps1Angle8.Text = avrDataString.Substring(dPos, dLen)
            If j = 8 Then Form1.Ign2Tps1Angle9.Text = avrDataString.Substring(dPos, dLen)
            If j = 9 Then Form1.Ign2Tps1Angle10.Text = avrDataString.Substring(dPos, dLen)
            If j = 10 Then Form1.Ign2Tps1Angle11.Text = avrDataString.Substring(dPos, dLen)
            If j = 11 Then Form1.Ign2Tps1Angle12.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' The same twelve-index scheme as above, with tag "0c:" filling the Ign1Tps2 angle row.
        For j = 0 To 11
            dPos = GetDataPosition(avrDataString, "0c:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Ign1Tps2Angle1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Ign1Tps2Angle2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Ign1Tps2Angle3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Ign1Tps2Angle4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Ign1Tps2Angle5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Ign1Tps2Angle6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Ign1Tps2Angle7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Ign1Tps2Angle8.Text = avrDataString.Substring(dPos, dLen)
            If j = 8 Then Form1.Ign1Tps2Angle9.Text = avrDataString.Substring(dPos, dLen)
            If j = 9 Then Form1.Ign1Tps2Angle10.Text = avrDataString.Substring(dPos, dLen)
            If j = 10 Then Form1.Ign1Tps2Angle11.Text = avrDataString.Substring(dPos, dLen)
            If j = 11 Then Form1.Ign1Tps2Angle12.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "0d:" fills the Ign2Tps2 angle row, indexes 0 to 11 going to columns 1 to 12.
        For j = 0 To 11
            dPos = GetDataPosition(avrDataString, "0d:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Ign2Tps2Angle1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Ign2Tps2Angle2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Ign2Tps2Angle3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Ign2Tps2Angle4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Ign2Tps2Angle5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Ign2Tps2Angle6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Ign2Tps2Angle7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Ign2Tps2Angle8.Text = avrDataString.Substring(dPos, dLen)
            If j = 8 Then Form1.Ign2Tps2Angle9.Text = avrDataString.Substring(dPos, dLen)
            If j = 9 Then Form1.Ign2Tps2Angle10.Text = avrDataString.Substring(dPos, dLen)
            If j = 10 Then Form1.Ign2Tps2Angle11.Text = avrDataString.Substring(dPos, dLen)
            If j = 11 Then Form1.Ign2Tps2Angle12.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "0e:" fills the Ign1Tps3 angle row in the same column order.
        For j = 0 To 11
            dPos = GetDataPosition(avrDataString, "0e:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Ign1Tps3Angle1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Ign1Tps3Angle2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Ign1Tps3Angle3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Ign1Tps3Angle4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Ign1Tps3Angle5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Ign1Tps3Angle6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Ign1Tps3Angle7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Ign1Tps3Angle8.Text = avrDataString.Substring(dPos, dLen)
            If j = 8 Then Form1.Ign1Tps3Angle9.Text = avrDataString.Substring(dPos, dLen)
            If j = 9 Then Form1.Ign1Tps3Angle10.Text = avrDataString.Substring(dPos, dLen)
            If j = 10 Then Form1.Ign1Tps3Angle11.Text = avrDataString.Substring(dPos, dLen)
            If j = 11 Then Form1.Ign1Tps3Angle12.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "0f:" fills the Ign2Tps3 angle row. It is the last of the six angle rows.
        For j = 0 To 11
            dPos = GetDataPosition(avrDataString, "0f:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Ign2Tps3Angle1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Ign2Tps3Angle2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Ign2Tps3Angle3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Ign2Tps3Angle4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Ign2Tps3Angle5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Ign2Tps3Angle6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Ign2Tps3Angle7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Ign2Tps3Angle8.Text = avrDataString.Substring(dPos, dLen)
            If j = 8 Then Form1.Ign2Tps3Angle9.Text = avrDataString.Substring(dPos, dLen)
            If j = 9 Then Form1.Ign2Tps3Angle10.Text = avrDataString.Substring(dPos, dLen)
            If j = 10 Then Form1.Ign2Tps3Angle11.Text = avrDataString.Substring(dPos, dLen)
            If j = 11 Then Form1.Ign2Tps3Angle12.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' The rpm rows mirror the angle rows in layout and in Ign1/Ign2 alternation, with tags 10
        ' through 15 in place of 0a through 0f. Here index 0 fills Ign1Tps1Rpm1 and index 11 fills
        ' Ign1Tps1Rpm12.
        For j = 0 To 11
            dPos = GetDataPosition(avrDataString, "10:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Ign1Tps1Rpm1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Ign1Tps1Rpm2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Ign1Tps1Rpm3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Ign1Tps1Rpm4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Ign1Tps1Rpm5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Ign1Tps1Rpm6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Ign1Tps1Rpm7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Ign1Tps1Rpm8.Text = avrDataString.Substring(dPos, dLen)
            If j = 8 Then Form1.Ign1Tps1Rpm9.Text = avrDataString.Substring(dPos, dLen)
            If j = 9 Then Form1.Ign1Tps1Rpm10.Text = avrDataString.Substring(dPos, dLen)
            If j = 10 Then Form1.Ign1Tps1Rpm11.Text = avrDataString.Substring(dPos, dLen)
            If j = 11 Then Form1.Ign1Tps1Rpm12.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "11:" fills the Ign2Tps1 rpm row, the partner of the Ign2Tps1 angle row from tag
        ' "0b:".
        For j = 0 To 11
            dPos = GetDataPosition(avrDataString, "11:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Ign2Tps1Rpm1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Ign2Tps1Rpm2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Ign2Tps1Rpm3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Ign2Tps1Rpm4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Ign2Tps1Rpm5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Ign2Tps1Rpm6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Ign2Tps1Rpm7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Ign2Tps1Rpm8.Text = avrDataString.Substring(dPos, dLen)
            If j = 8 Then Form1.Ign2Tps1Rpm9.Text = avrDataString.Substring(dPos, dLen)
            If j = 9 Then Form1.Ign2Tps1Rpm10.Text = avrDataString.Substring(dPos, dLen)
            If j = 10 Then Form1.Ign2Tps1Rpm11.Text = avrDataString.Substring(dPos, dLen)
            If j = 11 Then Form1.Ign2Tps1Rpm12.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "12:" fills the Ign1Tps2 rpm row, the partner of the angle row from tag "0c:".
        For j = 0 To 11
            dPos = GetDataPosition(avrDataString, "12:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Ign1Tps2Rpm1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Ign1Tps2Rpm2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Ign1Tps2Rpm3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Ign1Tps2Rpm4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Ign1Tps2Rpm5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Ign1Tps2Rpm6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Ign1Tps2Rpm7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Ign1Tps2Rpm8.Text = avrDataString.Substring(dPos, dLen)
            If j = 8 Then Form1.Ign1Tps2Rpm9.Text = avrDataString.Substring(dPos, dLen)
            If j = 9 Then Form1.Ign1Tps2Rpm10.Text = avrDataString.Substring(dPos, dLen)
            If j = 10 Then Form1.Ign1Tps2Rpm11.Text = avrDataString.Substring(dPos, dLen)
            If j = 11 Then Form1.Ign1Tps2Rpm12.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "13:" fills the Ign2Tps2 rpm row, the partner of the angle row from tag "0d:".
        For j = 0 To 11
            dPos = GetDataPosition(avrDataString, "13:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Ign2Tps2Rpm1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Ign2Tps2Rpm2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Ign2Tps2Rpm3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Ign2Tps2Rpm4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Ign2Tps2Rpm5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Ign2Tps2Rpm6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Ign2Tps2Rpm7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Ign2Tps2Rpm8.Text = avrDataString.Substring(dPos, dLen)
            If j = 8 Then Form1.Ign2Tps2Rpm9.Text = avrDataString.Substring(dPos, dLen)
            If j = 9 Then Form1.Ign2Tps2Rpm10.Text = avrDataString.Substring(dPos, dLen)
            If j = 10 Then Form1.Ign2Tps2Rpm11.Text = avrDataString.Substring(dPos, dLen)
            If j = 11 Then Form1.Ign2Tps2Rpm12.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "14:" fills the Ign1Tps3 rpm row, the partner of the angle row from tag "0e:".
        For j = 0 To 11
            dPos = GetDataPosition(avrDataString, "14:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Ign1Tps3Rpm1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Ign1Tps3Rpm2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Ign1Tps3Rpm3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Ign1Tps3Rpm4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Ign1Tps3Rpm5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Ign1Tps3Rpm6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Ign1Tps3Rpm7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Ign1Tps3Rpm8.Text = avrDataString.Substring(dPos, dLen)
            If j = 8 Then Form1.Ign1Tps3Rpm9.Text = avrDataString.Substring(dPos, dLen)
            If j = 9 Then Form1.Ign1Tps3Rpm10.Text = avrDataString.Substring(dPos, dLen)
            If j = 10 Then Form1.Ign1Tps3Rpm11.Text = avrDataString.Substring(dPos, dLen)
            If j = 11 Then Form1.Ign1Tps3Rpm12.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "15:" fills the Ign2Tps3 rpm row, the last of the twelve-column tables.
        For j = 0 To 11
            dPos = GetDataPosition(avrDataString, "15:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Ign2Tps3Rpm1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Ign2Tps3Rpm2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Ign2Tps3Rpm3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Ign2Tps3Rpm4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Ign2Tps3Rpm5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Ign2Tps3Rpm6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Ign2Tps3Rpm7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Ign2Tps3Rpm8.Text = avrDataString.Substring(dPos, dLen)
            If j = 8 Then Form1.Ign2Tps3Rpm9.Text = avrDataString.Substring(dPos, dLen)
            If j = 9 Then Form1.Ign2Tps3Rpm10.Text = avrDataString.Substring(dPos, dLen)
            If j = 10 Then Form1.Ign2Tps3Rpm11.Text = avrDataString.Substring(dPos, dLen)
            If j = 11 Then Form1.Ign2Tps3Rpm12.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "16:" is read twice. Index 0 goes to IgnMap1Points and index 1 to IgnMap2Points, so
        ' the two point counts share one tag.
        dPos = GetDataPosition(avrDataString, "16:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.IgnMap1Points.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "16:", 1)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.IgnMap2Points.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "17:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        ' Checked is a Boolean, so the substring is converted by VB's string-to-Boolean rules. For
        ' example, "1" gives True, "0" gives False and "True" gives True. Text that is neither a
        ' number nor True/False raises an InvalidCastException.
        Form1.TpsEnable.Checked = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "18:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        ' TpsClose and TpsOpen come from separate tags, 18 and 19, each read with index 0.
        Form1.TpsClose.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "19:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.TpsOpen.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "1a:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.ShiftKillTime.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "1b:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        ' IgnMapSw uses the same string-to-Boolean conversion as TpsEnable, so its text must be
        ' numeric or True/False.
        Form1.IgnMapSw.Checked = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "1c:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.Advance.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "1d:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        ' Tag "1d:" holds four values for one group, read by index. Index 0 is PowerJet1OnRpm, 1
        ' is PowerJet1OffRpm, 2 is PowerJet1OnTps and 3 is PowerJet1OffTps, so their order
        ' matters.
        Form1.PowerJet1OnRpm.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "1d:", 1)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.PowerJet1OffRpm.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "1d:", 2)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.PowerJet1OnTps.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "1d:", 3)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.PowerJet1OffTps.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "1e:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        ' Tags 1e through 21 each feed one Pv text box with index 0, the same as the single
        ' settings near the top.
        Form1.PvMap.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "1f:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.PvClosePosition.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "20:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.PvOpenPosition.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "21:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        Form1.PvDeviation.Text = avrDataString.Substring(dPos, dLen)
        dPos = GetDataPosition(avrDataString, "22:", 0)
        dLen = GetDataLength(avrDataString, dPos)
        ' PowerUpTest is another check box set by converting the text to Boolean, with the same
        ' accepted forms as TpsEnable.
        Form1.PowerUpTest.Checked = avrDataString.Substring(dPos, dLen)

        ' Tag "23:" holds five point counts. Index j goes to PvMap(j+1)Points, so index 4 fills
        ' PvMap5Points, and any index past 4 would match no branch.
        For j = 0 To 4
            dPos = GetDataPosition(avrDataString, "23:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.PvMap1Points.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.PvMap2Points.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.PvMap3Points.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.PvMap4Points.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.PvMap5Points.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' The five Pv angle rows use tags 24 through 28, one tag per map, with eight columns each.
        ' Index 0 fills Angle1 and index 7 fills Angle8.
        For j = 0 To 7
            dPos = GetDataPosition(avrDataString, "24:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Pv1Angle1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Pv1Angle2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Pv1Angle3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Pv1Angle4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Pv1Angle5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Pv1Angle6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Pv1Angle7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Pv1Angle8.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "25:" fills the eight Pv2 angles.
        For j = 0 To 7
            dPos = GetDataPosition(avrDataString, "25:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Pv2Angle1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Pv2Angle2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Pv2Angle3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Pv2Angle4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Pv2Angle5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Pv2Angle6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Pv2Angle7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Pv2Angle8.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "26:" fills the eight Pv3 angles.
        For j = 0 To 7
            dPos = GetDataPosition(avrDataString, "26:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Pv3Angle1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Pv3Angle2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Pv3Angle3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Pv3Angle4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Pv3Angle5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Pv3Angle6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Pv3Angle7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Pv3Angle8.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "27:" fills the eight Pv4 angles.
        For j = 0 To 7
            dPos = GetDataPosition(avrDataString, "27:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Pv4Angle1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Pv4Angle2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Pv4Angle3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Pv4Angle4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Pv4Angle5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Pv4Angle6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Pv4Angle7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Pv4Angle8.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "28:" fills the eight Pv5 angles, the last of the angle rows.
        For j = 0 To 7
            dPos = GetDataPosition(avrDataString, "28:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Pv5Angle1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Pv5Angle2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Pv5Angle3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Pv5Angle4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Pv5Angle5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Pv5Angle6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Pv5Angle7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Pv5Angle8.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' The rpm rows follow the angle rows, using tags 29 through 2d for Pv1 through Pv5, with
        ' eight columns each.
        For j = 0 To 7
            dPos = GetDataPosition(avrDataString, "29:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Pv1Rpm1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Pv1Rpm2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Pv1Rpm3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Pv1Rpm4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Pv1Rpm5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Pv1Rpm6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Pv1Rpm7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Pv1Rpm8.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "2a:" fills the eight Pv2 rpm boxes.
        For j = 0 To 7
            dPos = GetDataPosition(avrDataString, "2a:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Pv2Rpm1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Pv2Rpm2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Pv2Rpm3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Pv2Rpm4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Pv2Rpm5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Pv2Rpm6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Pv2Rpm7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Pv2Rpm8.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "2b:" fills the eight Pv3 rpm boxes.
        For j = 0 To 7
            dPos = GetDataPosition(avrDataString, "2b:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Pv3Rpm1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Pv3Rpm2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Pv3Rpm3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Pv3Rpm4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Pv3Rpm5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Pv3Rpm6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Pv3Rpm7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Pv3Rpm8.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "2c:" fills the eight Pv4 rpm boxes.
        For j = 0 To 7
            dPos = GetDataPosition(avrDataString, "2c:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Pv4Rpm1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Pv4Rpm2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Pv4Rpm3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Pv4Rpm4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Pv4Rpm5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Pv4Rpm6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Pv4Rpm7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Pv4Rpm8.Text = avrDataString.Substring(dPos, dLen)
        Next

        ' Tag "2d:" fills the eight Pv5 rpm boxes. It is the final read before the flag check.
        For j = 0 To 7
            dPos = GetDataPosition(avrDataString, "2d:", j)
            dLen = GetDataLength(avrDataString, dPos)
            If j = 0 Then Form1.Pv5Rpm1.Text = avrDataString.Substring(dPos, dLen)
            If j = 1 Then Form1.Pv5Rpm2.Text = avrDataString.Substring(dPos, dLen)
            If j = 2 Then Form1.Pv5Rpm3.Text = avrDataString.Substring(dPos, dLen)
            If j = 3 Then Form1.Pv5Rpm4.Text = avrDataString.Substring(dPos, dLen)
            If j = 4 Then Form1.Pv5Rpm5.Text = avrDataString.Substring(dPos, dLen)
            If j = 5 Then Form1.Pv5Rpm6.Text = avrDataString.Substring(dPos, dLen)
            If j = 6 Then Form1.Pv5Rpm7.Text = avrDataString.Substring(dPos, dLen)
            If j = 7 Then Form1.Pv5Rpm8.Text = avrDataString.Substring(dPos, dLen)
        Next
        ' This is reached only if every Substring and Boolean conversion above succeeded. The
        ' check is for exactly 1, so other non-zero values show nothing. MsgBox is modal and
        ' blocks until the user presses OK, and it appears once however many reads changed the
        ' flag.
        If dataError = 1 Then MsgBox("Data error!", MsgBoxStyle.OkOnly, "Error!")
    End Sub

End Module
