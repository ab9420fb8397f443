Imports System.IO.Ports
''' <summary>
''' The program's main window: a row of boxes for each line of the settings text, in the order of
''' its tags. ShowDataString_pcdi11v fills the boxes and CollectData_pcdi11v reads them back.
''' </summary>
Public Class Form1
    Inherits Form

    ' the serial link to the controller, on the top row
    Friend PortName As TextBox
    Friend WithEvents ReadButton, WriteButton As Button

    ' one row for each line of the settings text, from 05 to 2d
    Friend StaticAngle As NumericUpDown
    ''' <summary>
    ''' Each field is Friend so that CollectData_pcdi11v, in another file, can read its Value or
    ''' Checked through Form1. The key a value is written under depends on which field the collector
    ''' reads for that key, not on the row the box is placed in, so moving a box in New changes only
    ''' where it appears on screen.
    ''' </summary>
    Friend RevLimit As NumericUpDown
    Friend DelayComp As NumericUpDown
    Friend PulsesPerRev As NumericUpDown
    Friend IgnMap As NumericUpDown
    ''' <summary>
    ''' Each twelve-field group is one line of the text, with columns 1 to 12 in the order
    ''' CollectData_pcdi11v joins them. The groups run map #1 and then map #2 for each TPS band,
    ''' angles first and then rpm.
    ''' </summary>
    Friend Ign1Tps1Angle1, Ign1Tps1Angle2, Ign1Tps1Angle3, Ign1Tps1Angle4, Ign1Tps1Angle5, Ign1Tps1Angle6, Ign1Tps1Angle7, Ign1Tps1Angle8, Ign1Tps1Angle9, Ign1Tps1Angle10, Ign1Tps1Angle11, Ign1Tps1Angle12 As NumericUpDown
    Friend Ign2Tps1Angle1, Ign2Tps1Angle2, Ign2Tps1Angle3, Ign2Tps1Angle4, Ign2Tps1Angle5, Ign2Tps1Angle6, Ign2Tps1Angle7, Ign2Tps1Angle8, Ign2Tps1Angle9, Ign2Tps1Angle10, Ign2Tps1Angle11, Ign2Tps1Angle12 As NumericUpDown
    Friend Ign1Tps2Angle1, Ign1Tps2Angle2, Ign1Tps2Angle3, Ign1Tps2Angle4, Ign1Tps2Angle5, Ign1Tps2Angle6, Ign1Tps2Angle7, Ign1Tps2Angle8, Ign1Tps2Angle9, Ign1Tps2Angle10, Ign1Tps2Angle11, Ign1Tps2Angle12 As NumericUpDown
    Friend Ign2Tps2Angle1, Ign2Tps2Angle2, Ign2Tps2Angle3, Ign2Tps2Angle4, Ign2Tps2Angle5, Ign2Tps2Angle6, Ign2Tps2Angle7, Ign2Tps2Angle8, Ign2Tps2Angle9, Ign2Tps2Angle10, Ign2Tps2Angle11, Ign2Tps2Angle12 As NumericUpDown
    Friend Ign1Tps3Angle1, Ign1Tps3Angle2, Ign1Tps3Angle3, Ign1Tps3Angle4, Ign1Tps3Angle5, Ign1Tps3Angle6, Ign1Tps3Angle7, Ign1Tps3Angle8, Ign1Tps3Angle9, Ign1Tps3Angle10, Ign1Tps3Angle11, Ign1Tps3Angle12 As NumericUpDown
    Friend Ign2Tps3Angle1, Ign2Tps3Angle2, Ign2Tps3Angle3, Ign2Tps3Angle4, Ign2Tps3Angle5, Ign2Tps3Angle6, Ign2Tps3Angle7, Ign2Tps3Angle8, Ign2Tps3Angle9, Ign2Tps3Angle10, Ign2Tps3Angle11, Ign2Tps3Angle12 As NumericUpDown
    Friend Ign1Tps1Rpm1, Ign1Tps1Rpm2, Ign1Tps1Rpm3, Ign1Tps1Rpm4, Ign1Tps1Rpm5, Ign1Tps1Rpm6, Ign1Tps1Rpm7, Ign1Tps1Rpm8, Ign1Tps1Rpm9, Ign1Tps1Rpm10, Ign1Tps1Rpm11, Ign1Tps1Rpm12 As NumericUpDown
    Friend Ign2Tps1Rpm1, Ign2Tps1Rpm2, Ign2Tps1Rpm3, Ign2Tps1Rpm4, Ign2Tps1Rpm5, Ign2Tps1Rpm6, Ign2Tps1Rpm7, Ign2Tps1Rpm8, Ign2Tps1Rpm9, Ign2Tps1Rpm10, Ign2Tps1Rpm11, Ign2Tps1Rpm12 As NumericUpDown
    Friend Ign1Tps2Rpm1, Ign1Tps2Rpm2, Ign1Tps2Rpm3, Ign1Tps2Rpm4, Ign1Tps2Rpm5, Ign1Tps2Rpm6, Ign1Tps2Rpm7, Ign1Tps2Rpm8, Ign1Tps2Rpm9, Ign1Tps2Rpm10, Ign1Tps2Rpm11, Ign1Tps2Rpm12 As NumericUpDown
    Friend Ign2Tps2Rpm1, Ign2Tps2Rpm2, Ign2Tps2Rpm3, Ign2Tps2Rpm4, Ign2Tps2Rpm5, Ign2Tps2Rpm6, Ign2Tps2Rpm7, Ign2Tps2Rpm8, Ign2Tps2Rpm9, Ign2Tps2Rpm10, Ign2Tps2Rpm11, Ign2Tps2Rpm12 As NumericUpDown
    Friend Ign1Tps3Rpm1, Ign1Tps3Rpm2, Ign1Tps3Rpm3, Ign1Tps3Rpm4, Ign1Tps3Rpm5, Ign1Tps3Rpm6, Ign1Tps3Rpm7, Ign1Tps3Rpm8, Ign1Tps3Rpm9, Ign1Tps3Rpm10, Ign1Tps3Rpm11, Ign1Tps3Rpm12 As NumericUpDown
    Friend Ign2Tps3Rpm1, Ign2Tps3Rpm2, Ign2Tps3Rpm3, Ign2Tps3Rpm4, Ign2Tps3Rpm5, Ign2Tps3Rpm6, Ign2Tps3Rpm7, Ign2Tps3Rpm8, Ign2Tps3Rpm9, Ign2Tps3Rpm10, Ign2Tps3Rpm11, Ign2Tps3Rpm12 As NumericUpDown
    Friend IgnMap1Points, IgnMap2Points As NumericUpDown
    Friend TpsEnable As CheckBox
    Friend TpsClose As NumericUpDown
    Friend TpsOpen As NumericUpDown
    Friend ShiftKillTime As NumericUpDown
    Friend IgnMapSw As CheckBox
    Friend Advance As NumericUpDown
    Friend PowerJet1OnRpm, PowerJet1OffRpm, PowerJet1OnTps, PowerJet1OffTps As NumericUpDown
    Friend PvMap As NumericUpDown
    Friend PvClosePosition As NumericUpDown
    Friend PvOpenPosition As NumericUpDown
    Friend PvDeviation As NumericUpDown
    Friend PowerUpTest As CheckBox
    Friend PvMap1Points, PvMap2Points, PvMap3Points, PvMap4Points, PvMap5Points As NumericUpDown
    ''' <summary>
    ''' Power-valve groups have eight columns instead of twelve, so their rows stop at column 8,
    ''' whose box starts at x 140 + 74 * 8 = 732.
    ''' </summary>
    Friend Pv1Angle1, Pv1Angle2, Pv1Angle3, Pv1Angle4, Pv1Angle5, Pv1Angle6, Pv1Angle7, Pv1Angle8 As NumericUpDown
    Friend Pv2Angle1, Pv2Angle2, Pv2Angle3, Pv2Angle4, Pv2Angle5, Pv2Angle6, Pv2Angle7, Pv2Angle8 As NumericUpDown
    Friend Pv3Angle1, Pv3Angle2, Pv3Angle3, Pv3Angle4, Pv3Angle5, Pv3Angle6, Pv3Angle7, Pv3Angle8 As NumericUpDown
    Friend Pv4Angle1, Pv4Angle2, Pv4Angle3, Pv4Angle4, Pv4Angle5, Pv4Angle6, Pv4Angle7, Pv4Angle8 As NumericUpDown
    Friend Pv5Angle1, Pv5Angle2, Pv5Angle3, Pv5Angle4, Pv5Angle5, Pv5Angle6, Pv5Angle7, Pv5Angle8 As NumericUpDown
    Friend Pv1Rpm1, Pv1Rpm2, Pv1Rpm3, Pv1Rpm4, Pv1Rpm5, Pv1Rpm6, Pv1Rpm7, Pv1Rpm8 As NumericUpDown
    Friend Pv2Rpm1, Pv2Rpm2, Pv2Rpm3, Pv2Rpm4, Pv2Rpm5, Pv2Rpm6, Pv2Rpm7, Pv2Rpm8 As NumericUpDown
    Friend Pv3Rpm1, Pv3Rpm2, Pv3Rpm3, Pv3Rpm4, Pv3Rpm5, Pv3Rpm6, Pv3Rpm7, Pv3Rpm8 As NumericUpDown
    Friend Pv4Rpm1, Pv4Rpm2, Pv4Rpm3, Pv4Rpm4, Pv4Rpm5, Pv4Rpm6, Pv4Rpm7, Pv4Rpm8 As NumericUpDown
    Friend Pv5Rpm1, Pv5Rpm2, Pv5Rpm3, Pv5Rpm4, Pv5Rpm5, Pv5Rpm6, Pv5Rpm7, Pv5Rpm8 As NumericUpDown

    ''' <summary>
    ''' Builds every control in code, row by row, 26 pixels apart and counting from row 0. A key's
    ''' row is its hex value less 4: key 05 goes on row 1, 1c (28) on row 24 and 2d (45) on row 41.
    ''' CollectData_pcdi11v reads these fields, so it can only run after New has created every box.
    ''' </summary>
    Public Sub New()

        Text = "Ignition settings"
        ' The 42 rows reach down to y 8 + 26 * 41 = 1074, which is past the 720-pixel client
        ' height, so AutoScroll is what makes the lower rows reachable. The widest rows end at x
        ' 1098, inside the 1120-pixel width.
        AutoScroll = True
        ClientSize = New Size(1120, 720)

        ' Row 0 holds the port controls. PortName starts at x 214, the same x as column 1 of every
        ' Box and every Check, and its width of 292 ends it at 506, four pixels before the Read
        ' button. The two buttons sit 74 apart, like the box columns.
        Caption(0, "serial port")
        PortName = New TextBox()
        PortName.Location = New Point(214, 8)
        PortName.Width = 292
        Controls.Add(PortName)
        ReadButton = New Button()
        ReadButton.Text = "Read"
        ReadButton.Location = New Point(510, 6)
        Controls.Add(ReadButton)
        WriteButton = New Button()
        WriteButton.Text = "Write"
        WriteButton.Location = New Point(584, 6)
        Controls.Add(WriteButton)

        ' Caption and Box take the same row number. The key written in the caption text is only a
        ' label, because CollectData_pcdi11v writes its own keys.
        Caption(1, "05: static angle")
        ' With one decimal place a box holds tenths, and 6553.5 is the top, reached after 65535
        ' steps of 0.1 from zero.
        StaticAngle = Box(1, 1, 0, 6553.5D, 1)

        Caption(2, "06: rev limit")
        ' This box takes whole numbers only. The same upper limit of 25500 is used by every rpm
        ' box further down.
        RevLimit = Box(2, 1, 0, 25500, 0)

        Caption(3, "07: delay comp")
        DelayComp = Box(3, 1, 0, 2550, 0)

        Caption(4, "08: pulse per rev")
        PulsesPerRev = Box(4, 1, 0, 255, 0)

        Caption(5, "09: ign setting nr")
        IgnMap = Box(5, 1, 0, 255, 0)

        ' The twelve angle boxes of row 6 fill columns 1 to 12, from x 214 to x 1028, and each
        ' keeps one decimal like the static angle.
        Caption(6, "0a: ign angle #1 TPS 0-33%")
        Ign1Tps1Angle1 = Box(6, 1, 0, 6553.5D, 1)
        Ign1Tps1Angle2 = Box(6, 2, 0, 6553.5D, 1)
        Ign1Tps1Angle3 = Box(6, 3, 0, 6553.5D, 1)
        Ign1Tps1Angle4 = Box(6, 4, 0, 6553.5D, 1)
        Ign1Tps1Angle5 = Box(6, 5, 0, 6553.5D, 1)
        Ign1Tps1Angle6 = Box(6, 6, 0, 6553.5D, 1)
        Ign1Tps1Angle7 = Box(6, 7, 0, 6553.5D, 1)
        Ign1Tps1Angle8 = Box(6, 8, 0, 6553.5D, 1)
        Ign1Tps1Angle9 = Box(6, 9, 0, 6553.5D, 1)
        Ign1Tps1Angle10 = Box(6, 10, 0, 6553.5D, 1)
        Ign1Tps1Angle11 = Box(6, 11, 0, 6553.5D, 1)
        Ign1Tps1Angle12 = Box(6, 12, 0, 6553.5D, 1)

        Caption(7, "0b: ign angle #2 TPS 0-33%")
        Ign2Tps1Angle1 = Box(7, 1, 0, 6553.5D, 1)
        Ign2Tps1Angle2 = Box(7, 2, 0, 6553.5D, 1)
        Ign2Tps1Angle3 = Box(7, 3, 0, 6553.5D, 1)
        Ign2Tps1Angle4 = Box(7, 4, 0, 6553.5D, 1)
        Ign2Tps1Angle5 = Box(7, 5, 0, 6553.5D, 1)
        Ign2Tps1Angle6 = Box(7, 6, 0, 6553.5D, 1)
        Ign2Tps1Angle7 = Box(7, 7, 0, 6553.5D, 1)
        Ign2Tps1Angle8 = Box(7, 8, 0, 6553.5D, 1)
        Ign2Tps1Angle9 = Box(7, 9, 0, 6553.5D, 1)
        Ign2Tps1Angle10 = Box(7, 10, 0, 6553.5D, 1)
        Ign2Tps1Angle11 = Box(7, 11, 0, 6553.5D, 1)
        Ign2Tps1Angle12 = Box(7, 12, 0, 6553.5D, 1)

        Caption(8, "0c: ign angle #1 TPS 66%")
        Ign1Tps2Angle1 = Box(8, 1, 0, 6553.5D, 1)
        Ign1Tps2Angle2 = Box(8, 2, 0, 6553.5D, 1)
        Ign1Tps2Angle3 = Box(8, 3, 0, 6553.5D, 1)
        Ign1Tps2Angle4 = Box(8, 4, 0, 6553.5D, 1)
        Ign1Tps2Angle5 = Box(8, 5, 0, 6553.5D, 1)
        Ign1Tps2Angle6 = Box(8, 6, 0, 6553.5D, 1)
        Ign1Tps2Angle7 = Box(8, 7, 0, 6553.5D, 1)
        Ign1Tps2Angle8 = Box(8, 8, 0, 6553.5D, 1)
        Ign1Tps2Angle9 = Box(8, 9, 0, 6553.5D, 1)
        Ign1Tps2Angle10 = Box(8, 10, 0, 6553.5D, 1)
        Ign1Tps2Angle11 = Box(8, 11, 0, 6553.5D, 1)
        Ign1Tps2Angle12 = Box(8, 12, 0, 6553.5D, 1)

        Caption(9, "0d: ign angle #2 TPS 66%")
        Ign2Tps2Angle1 = Box(9, 1, 0, 6553.5D, 1)
        Ign2Tps2Angle2 = Box(9, 2, 0, 6553.5D, 1)
        Ign2Tps2Angle3 = Box(9, 3, 0, 6553.5D, 1)
        Ign2Tps2Angle4 = Box(9, 4, 0, 6553.5D, 1)
        Ign2Tps2Angle5 = Box(9, 5, 0, 6553.5D, 1)
        Ign2Tps2Angle6 = Box(9, 6, 0, 6553.5D, 1)
        Ign2Tps2Angle7 = Box(9, 7, 0, 6553.5D, 1)
        Ign2Tps2Angle8 = Box(9, 8, 0, 6553.5D, 1)
        Ign2Tps2Angle9 = Box(9, 9, 0, 6553.5D, 1)
        Ign2Tps2Angle10 = Box(9, 10, 0, 6553.5D, 1)
        Ign2Tps2Angle11 = Box(9, 11, 0, 6553.5D, 1)
        Ign2Tps2Angle12 = Box(9, 12, 0, 6553.5D, 1)

        Caption(10, "0e: ign angle #1 TPS 100%")
        Ign1Tps3Angle1 = Box(10, 1, 0, 6553.5D, 1)
        Ign1Tps3Angle2 = Box(10, 2, 0, 6553.5D, 1)
        Ign1Tps3Angle3 = Box(10, 3, 0, 6553.5D, 1)
        Ign1Tps3Angle4 = Box(10, 4, 0, 6553.5D, 1)
        Ign1Tps3Angle5 = Box(10, 5, 0, 6553.5D, 1)
        Ign1Tps3Angle6 = Box(10, 6, 0, 6553.5D, 1)
        Ign1Tps3Angle7 = Box(10, 7, 0, 6553.5D, 1)
        Ign1Tps3Angle8 = Box(10, 8, 0, 6553.5D, 1)
        Ign1Tps3Angle9 = Box(10, 9, 0, 6553.5D, 1)
        Ign1Tps3Angle10 = Box(10, 10, 0, 6553.5D, 1)
        Ign1Tps3Angle11 = Box(10, 11, 0, 6553.5D, 1)
        Ign1Tps3Angle12 = Box(10, 12, 0, 6553.5D, 1)

        Caption(11, "0f: ign angle #2 TPS 100%")
        Ign2Tps3Angle1 = Box(11, 1, 0, 6553.5D, 1)
        Ign2Tps3Angle2 = Box(11, 2, 0, 6553.5D, 1)
        Ign2Tps3Angle3 = Box(11, 3, 0, 6553.5D, 1)
        Ign2Tps3Angle4 = Box(11, 4, 0, 6553.5D, 1)
        Ign2Tps3Angle5 = Box(11, 5, 0, 6553.5D, 1)
        Ign2Tps3Angle6 = Box(11, 6, 0, 6553.5D, 1)
        Ign2Tps3Angle7 = Box(11, 7, 0, 6553.5D, 1)
        Ign2Tps3Angle8 = Box(11, 8, 0, 6553.5D, 1)
        Ign2Tps3Angle9 = Box(11, 9, 0, 6553.5D, 1)
        Ign2Tps3Angle10 = Box(11, 10, 0, 6553.5D, 1)
        Ign2Tps3Angle11 = Box(11, 11, 0, 6553.5D, 1)
        Ign2Tps3Angle12 = Box(11, 12, 0, 6553.5D, 1)

        ' Rows 12 to 17 repeat the layout of rows 6 to 11 box for box. Column n of an rpm row
        ' therefore sits six rows below column n of its matching angle row.
        Caption(12, "10: ign rev #1 TPS 0-33%")
        Ign1Tps1Rpm1 = Box(12, 1, 0, 25500, 0)
        Ign1Tps1Rpm2 = Box(12, 2, 0, 25500, 0)
        Ign1Tps1Rpm3 = Box(12, 3, 0, 25500, 0)
        Ign1Tps1Rpm4 = Box(12, 4, 0, 25500, 0)
        Ign1Tps1Rpm5 = Box(12, 5, 0, 25500, 0)
        Ign1Tps1Rpm6 = Box(12, 6, 0, 25500, 0)
        Ign1Tps1Rpm7 = Box(12, 7, 0, 25500, 0)
        Ign1Tps1Rpm8 = Box(12, 8, 0, 25500, 0)
        Ign1Tps1Rpm9 = Box(12, 9, 0, 25500, 0)
        Ign1Tps1Rpm10 = Box(12, 10, 0, 25500, 0)
        Ign1Tps1Rpm11 = Box(12, 11, 0, 25500, 0)
        Ign1Tps1Rpm12 = Box(12, 12, 0, 25500, 0)

        Caption(13, "11: ign rev #2 TPS 0-33%")
        Ign2Tps1Rpm1 = Box(13, 1, 0, 25500, 0)
        Ign2Tps1Rpm2 = Box(13, 2, 0, 25500, 0)
        Ign2Tps1Rpm3 = Box(13, 3, 0, 25500, 0)
        Ign2Tps1Rpm4 = Box(13, 4, 0, 25500, 0)
        Ign2Tps1Rpm5 = Box(13, 5, 0, 25500, 0)
        Ign2Tps1Rpm6 = Box(13, 6, 0, 25500, 0)
        Ign2Tps1Rpm7 = Box(13, 7, 0, 25500, 0)
        Ign2Tps1Rpm8 = Box(13, 8, 0, 25500, 0)
        Ign2Tps1Rpm9 = Box(13, 9, 0, 25500, 0)
        Ign2Tps1Rpm10 = Box(13, 10, 0, 25500, 0)
        Ign2Tps1Rpm11 = Box(13, 11, 0, 25500, 0)
        Ign2Tps1Rpm12 = Box(13, 12, 0, 25500, 0)

        Caption(14, "12: ign rev #1 TPS 66%")
        Ign1Tps2Rpm1 = Box(14, 1, 0, 25500, 0)
        Ign1Tps2Rpm2 = Box(14, 2, 0, 25500, 0)
        Ign1Tps2Rpm3 = Box(14, 3, 0, 25500, 0)
        Ign1Tps2Rpm4 = Box(14, 4, 0, 25500, 0)
        Ign1Tps2Rpm5 = Box(14, 5, 0, 25500, 0)
        Ign1Tps2Rpm6 = Box(14, 6, 0, 25500, 0)
        Ign1Tps2Rpm7 = Box(14, 7, 0, 25500, 0)
        Ign1Tps2Rpm8 = Box(14, 8, 0, 25500, 0)
        Ign1Tps2Rpm9 = Box(14, 9, 0, 25500, 0)
        Ign1Tps2Rpm10 = Box(14, 10, 0, 25500, 0)
        Ign1Tps2Rpm11 = Box(14, 11, 0, 25500, 0)
        Ign1Tps2Rpm12 = Box(14, 12, 0, 25500, 0)

        Caption(15, "13: ign rev #2 TPS 66%")
        Ign2Tps2Rpm1 = Box(15, 1, 0, 25500, 0)
        Ign2Tps2Rpm2 = Box(15, 2, 0, 25500, 0)
        Ign2Tps2Rpm3 = Box(15, 3, 0, 25500, 0)
        Ign2Tps2Rpm4 = Box(15, 4, 0, 25500, 0)
        Ign2Tps2Rpm5 = Box(15, 5, 0, 25500, 0)
        Ign2Tps2Rpm6 = Box(15, 6, 0, 25500, 0)
        Ign2Tps2Rpm7 = Box(15, 7, 0, 25500, 0)
        Ign2Tps2Rpm8 = Box(15, 8, 0, 25500, 0)
        Ign2Tps2Rpm9 = Box(15, 9, 0, 25500, 0)
        Ign2Tps2Rpm10 = Box(15, 10, 0, 25500, 0)
        Ign2Tps2Rpm11 = Box(15, 11, 0, 25500, 0)
        Ign2Tps2Rpm12 = Box(15, 12, 0, 25500, 0)

        Caption(16, "14: ign rev #1 TPS 100%")
        Ign1Tps3Rpm1 = Box(16, 1, 0, 25500, 0)
        Ign1Tps3Rpm2 = Box(16, 2, 0, 25500, 0)
        Ign1Tps3Rpm3 = Box(16, 3, 0, 25500, 0)
        Ign1Tps3Rpm4 = Box(16, 4, 0, 25500, 0)
        Ign1Tps3Rpm5 = Box(16, 5, 0, 25500, 0)
        Ign1Tps3Rpm6 = Box(16, 6, 0, 25500, 0)
        Ign1Tps3Rpm7 = Box(16, 7, 0, 25500, 0)
        Ign1Tps3Rpm8 = Box(16, 8, 0, 25500, 0)
        Ign1Tps3Rpm9 = Box(16, 9, 0, 25500, 0)
        Ign1Tps3Rpm10 = Box(16, 10, 0, 25500, 0)
        Ign1Tps3Rpm11 = Box(16, 11, 0, 25500, 0)
        Ign1Tps3Rpm12 = Box(16, 12, 0, 25500, 0)

        Caption(17, "15: ign rev #2 TPS 100%")
        Ign2Tps3Rpm1 = Box(17, 1, 0, 25500, 0)
        Ign2Tps3Rpm2 = Box(17, 2, 0, 25500, 0)
        Ign2Tps3Rpm3 = Box(17, 3, 0, 25500, 0)
        Ign2Tps3Rpm4 = Box(17, 4, 0, 25500, 0)
        Ign2Tps3Rpm5 = Box(17, 5, 0, 25500, 0)
        Ign2Tps3Rpm6 = Box(17, 6, 0, 25500, 0)
        Ign2Tps3Rpm7 = Box(17, 7, 0, 25500, 0)
        Ign2Tps3Rpm8 = Box(17, 8, 0, 25500, 0)
        Ign2Tps3Rpm9 = Box(17, 9, 0, 25500, 0)
        Ign2Tps3Rpm10 = Box(17, 10, 0, 25500, 0)
        Ign2Tps3Rpm11 = Box(17, 11, 0, 25500, 0)
        Ign2Tps3Rpm12 = Box(17, 12, 0, 25500, 0)

        Caption(18, "16: nr ign points")
        IgnMap1Points = Box(18, 1, 0, 255, 0)
        IgnMap2Points = Box(18, 2, 0, 255, 0)

        ' A check box takes only a row. It is placed at x 214 like column 1, and the row's name
        ' comes from Caption.
        Caption(19, "17: enable TPS")
        TpsEnable = Check(19)

        Caption(20, "18: TPS close")
        TpsClose = Box(20, 1, 0, 65535, 0)

        Caption(21, "19: TPS open")
        TpsOpen = Box(21, 1, 0, 65535, 0)

        Caption(22, "1a: kill time")
        ShiftKillTime = Box(22, 1, 0, 2550, 0)

        Caption(23, "1b: ign sw")
        IgnMapSw = Check(23)

        Caption(24, "1c: advance")
        ' Rows 24 and 25 are the only rows whose minimum is below zero. Advance keeps one decimal
        ' and runs from -12.8 to 12.7 in tenths, while the four power-jet boxes take whole
        ' numbers.
        Advance = Box(24, 1, -12.8D, 12.7D, 1)

        Caption(25, "1d: power jet")
        PowerJet1OnRpm = Box(25, 1, -12800, 12700, 0)
        PowerJet1OffRpm = Box(25, 2, -12800, 12700, 0)
        PowerJet1OnTps = Box(25, 3, -128, 127, 0)
        PowerJet1OffTps = Box(25, 4, -128, 127, 0)

        Caption(26, "1e: pv setting nr")
        PvMap = Box(26, 1, 0, 255, 0)

        Caption(27, "1f: pv close")
        PvClosePosition = Box(27, 1, 0, 65535, 0)

        Caption(28, "20: pv open")
        PvOpenPosition = Box(28, 1, 0, 65535, 0)

        Caption(29, "21: pv deviation")
        PvDeviation = Box(29, 1, 0, 255, 0)

        Caption(30, "22: pv test")
        PowerUpTest = Check(30)

        Caption(31, "23: nr pv points")
        PvMap1Points = Box(31, 1, 0, 255, 0)
        PvMap2Points = Box(31, 2, 0, 255, 0)
        PvMap3Points = Box(31, 3, 0, 255, 0)
        PvMap4Points = Box(31, 4, 0, 255, 0)
        PvMap5Points = Box(31, 5, 0, 255, 0)

        ' Power-valve angle boxes take whole numbers from 0 to 255, unlike the ignition angle
        ' boxes, which keep one decimal.
        Caption(32, "24: pv angle #1")
        Pv1Angle1 = Box(32, 1, 0, 255, 0)
        Pv1Angle2 = Box(32, 2, 0, 255, 0)
        Pv1Angle3 = Box(32, 3, 0, 255, 0)
        Pv1Angle4 = Box(32, 4, 0, 255, 0)
        Pv1Angle5 = Box(32, 5, 0, 255, 0)
        Pv1Angle6 = Box(32, 6, 0, 255, 0)
        Pv1Angle7 = Box(32, 7, 0, 255, 0)
        Pv1Angle8 = Box(32, 8, 0, 255, 0)

        Caption(33, "25: pv angle #2")
        Pv2Angle1 = Box(33, 1, 0, 255, 0)
        Pv2Angle2 = Box(33, 2, 0, 255, 0)
        Pv2Angle3 = Box(33, 3, 0, 255, 0)
        Pv2Angle4 = Box(33, 4, 0, 255, 0)
        Pv2Angle5 = Box(33, 5, 0, 255, 0)
        Pv2Angle6 = Box(33, 6, 0, 255, 0)
        Pv2Angle7 = Box(33, 7, 0, 255, 0)
        Pv2Angle8 = Box(33, 8, 0, 255, 0)

        Caption(34, "26: pv angle #3")
        Pv3Angle1 = Box(34, 1, 0, 255, 0)
        Pv3Angle2 = Box(34, 2, 0, 255, 0)
        Pv3Angle3 = Box(34, 3, 0, 255, 0)
        Pv3Angle4 = Box(34, 4, 0, 255, 0)
        Pv3Angle5 = Box(34, 5, 0, 255, 0)
        Pv3Angle6 = Box(34, 6, 0, 255, 0)
        Pv3Angle7 = Box(34, 7, 0, 255, 0)
        Pv3Angle8 = Box(34, 8, 0, 255, 0)

        Caption(35, "27: pv angle #4")
        Pv4Angle1 = Box(35, 1, 0, 255, 0)
        Pv4Angle2 = Box(35, 2, 0, 255, 0)
        Pv4Angle3 = Box(35, 3, 0, 255, 0)
        Pv4Angle4 = Box(35, 4, 0, 255, 0)
        Pv4Angle5 = Box(35, 5, 0, 255, 0)
        Pv4Angle6 = Box(35, 6, 0, 255, 0)
        Pv4Angle7 = Box(35, 7, 0, 255, 0)
        Pv4Angle8 = Box(35, 8, 0, 255, 0)

        Caption(36, "28: pv angle #5")
        Pv5Angle1 = Box(36, 1, 0, 255, 0)
        Pv5Angle2 = Box(36, 2, 0, 255, 0)
        Pv5Angle3 = Box(36, 3, 0, 255, 0)
        Pv5Angle4 = Box(36, 4, 0, 255, 0)
        Pv5Angle5 = Box(36, 5, 0, 255, 0)
        Pv5Angle6 = Box(36, 6, 0, 255, 0)
        Pv5Angle7 = Box(36, 7, 0, 255, 0)
        Pv5Angle8 = Box(36, 8, 0, 255, 0)

        Caption(37, "29: pv rev #1")
        Pv1Rpm1 = Box(37, 1, 0, 25500, 0)
        Pv1Rpm2 = Box(37, 2, 0, 25500, 0)
        Pv1Rpm3 = Box(37, 3, 0, 25500, 0)
        Pv1Rpm4 = Box(37, 4, 0, 25500, 0)
        Pv1Rpm5 = Box(37, 5, 0, 25500, 0)
        Pv1Rpm6 = Box(37, 6, 0, 25500, 0)
        Pv1Rpm7 = Box(37, 7, 0, 25500, 0)
        Pv1Rpm8 = Box(37, 8, 0, 25500, 0)

        Caption(38, "2a: pv rev #2")
        Pv2Rpm1 = Box(38, 1, 0, 25500, 0)
        Pv2Rpm2 = Box(38, 2, 0, 25500, 0)
        Pv2Rpm3 = Box(38, 3, 0, 25500, 0)
        Pv2Rpm4 = Box(38, 4, 0, 25500, 0)
        Pv2Rpm5 = Box(38, 5, 0, 25500, 0)
        Pv2Rpm6 = Box(38, 6, 0, 25500, 0)
        Pv2Rpm7 = Box(38, 7, 0, 25500, 0)
        Pv2Rpm8 = Box(38, 8, 0, 25500, 0)

        Caption(39, "2b: pv rev #3")
        Pv3Rpm1 = Box(39, 1, 0, 25500, 0)
        Pv3Rpm2 = Box(39, 2, 0, 25500, 0)
        Pv3Rpm3 = Box(39, 3, 0, 25500, 0)
        Pv3Rpm4 = Box(39, 4, 0, 25500, 0)
        Pv3Rpm5 = Box(39, 5, 0, 25500, 0)
        Pv3Rpm6 = Box(39, 6, 0, 25500, 0)
        Pv3Rpm7 = Box(39, 7, 0, 25500, 0)
        Pv3Rpm8 = Box(39, 8, 0, 25500, 0)

        Caption(40, "2c: pv rev #4")
        Pv4Rpm1 = Box(40, 1, 0, 25500, 0)
        Pv4Rpm2 = Box(40, 2, 0, 25500, 0)
        Pv4Rpm3 = Box(40, 3, 0, 25500, 0)
        Pv4Rpm4 = Box(40, 4, 0, 25500, 0)
        Pv4Rpm5 = Box(40, 5, 0, 25500, 0)
        Pv4Rpm6 = Box(40, 6, 0, 25500, 0)
        Pv4Rpm7 = Box(40, 7, 0, 25500, 0)
        Pv4Rpm8 = Box(40, 8, 0, 25500, 0)

        Caption(41, "2d: pv rev #5")
        Pv5Rpm1 = Box(41, 1, 0, 25500, 0)
        Pv5Rpm2 = Box(41, 2, 0, 25500, 0)
        Pv5Rpm3 = Box(41, 3, 0, 25500, 0)
        Pv5Rpm4 = Box(41, 4, 0, 25500, 0)
        Pv5Rpm5 = Box(41, 5, 0, 25500, 0)
        Pv5Rpm6 = Box(41, 6, 0, 25500, 0)
        Pv5Rpm7 = Box(41, 7, 0, 25500, 0)
        Pv5Rpm8 = Box(41, 8, 0, 25500, 0)

    End Sub

    ' Reads the controller's versions and its image, and shows its settings. The answer's fourth
    ' line is the whole image, byte 0 first: bytes 0 and 1 are the data version, and the
    ' decoder's offsets start at byte 2.
    Private Sub ReadButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReadButton.Click
        Dim answer() As String

        Try
            ' Sends "R" and then waits for exactly four answer lines. A timeout, a port error or a
            ' malformed line throws, and the Catch below reports it.
            answer = Exchange("R", 4)
            ' The first three answer lines are stored as they arrive, before the image line is
            ' parsed. A failure further down therefore leaves these fields already changed.
            AvrDeviceVerTxt = answer(0)
            AvrBootVer = answer(1)
            AvrSoftwareVer = answer(2)
            ' The first four characters of the image line are two pairs. Each pair goes through
            ' ConvertStrToDec, is formatted with at least two digits, and the two results are
            ' joined. If the pairs convert to 1 and 5, AvrDataVer becomes "0105". A line shorter
            ' than four characters makes Substring throw.
            AvrDataVer = ConvertStrToDec(answer(3).Substring(0, 2)).ToString("00") & ConvertStrToDec(answer(3).Substring(2, 2)).ToString("00")
            avrEepDataString = answer(3).Substring(4)
            ' The order is fixed: avrEepDataString must be set before it is decoded into
            ' avrDataString, and ShowDataString_pcdi11v comes last so that the boxes show the
            ' freshly decoded text.
            avrDataString = ConvertAvrEepDataToString_pcdi11v(avrEepDataString)
            ShowDataString_pcdi11v()
        Catch ex As Exception
            ' Every failure, whether from the port or from parsing, is reported the same way, and
            ' the exception text is the only detail shown.
            MsgBox("Read failed: " & ex.Message, MsgBoxStyle.OkOnly, "Error!")
        End Try
    End Sub

    ' Collects the settings into the image and sends it whole, two hex digits a byte; the
    ' controller stores it and answers OK.
    Private Sub WriteButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WriteButton.Click
        Dim request As String = "W"

        Try
            ' The three steps must run in this order. CollectData_pcdi11v rebuilds avrDataString
            ' from the boxes, ConvertAvrStringToEepData_pcdi11V turns that text into dataArray,
            ' and only then is dataArray read. Without the first step the encoder would work on
            ' whatever avrDataString last held.
            CollectData_pcdi11v()
            ConvertAvrStringToEepData_pcdi11V(avrDataString)
            ' Each element becomes at least two uppercase hex digits, with no separators. Bytes
            ' 10, 255 and 0 give "0AFF00", so the request is "W" followed by 2 × dataArraySize
            ' characters when every element is below 256.
            For i As Integer = 0 To dataArraySize - 1
                request = request & dataArray(i).ToString("X2")
            Next
            ' Only a first answer line of exactly "OK" counts as stored. Any other text, or a
            ' timeout while waiting, ends in the same message box.
            If Exchange(request, 1)(0) <> "OK" Then Throw New Exception("the controller did not store the image")
        Catch ex As Exception
            MsgBox("Write failed: " & ex.Message, MsgBoxStyle.OkOnly, "Error!")
        End Try
    End Sub

    ' Sends one line to the controller on the port typed in PortName and gives the lines of its
    ' answer. The port is open for this one exchange.
    Private Function Exchange(ByVal request As String, ByVal lines As Integer) As String()
        ' The array is sized to the number of lines the caller expects. The loop reads exactly
        ' that many, so an answer with fewer lines ends in a timeout exception.
        Dim answer(lines - 1) As String

        ' Opens the port named in PortName.Text at 9600 baud, no parity, 8 data bits and one stop
        ' bit. Using closes it on every exit, including an exception from Open, WriteLine or
        ' ReadLine.
        Using port As New SerialPort(PortName.Text, 9600, Parity.None, 8, StopBits.One)
            ' The 3000 ms limit applies to each ReadLine separately, so a four-line answer may
            ' take longer than three seconds in total without failing.
            port.ReadTimeout = 3000
            port.Open()
            ' WriteLine ends the request with the port's NewLine, which is a line feed by default.
            port.WriteLine(request)
            For i As Integer = 0 To lines - 1
                ' ReadLine stops at that same line feed, so a line ending in CR LF would keep its
                ' carriage return. TrimEnd removes it, which turns "OK" plus CR into the plain
                ' "OK" that WriteButton_Click compares against.
                answer(i) = port.ReadLine().TrimEnd(ControlChars.Cr)
            Next
        End Using
        Return answer
    End Function

    ' Puts the line's name at the left of its row.
    Private Sub Caption(ByVal row As Integer, ByVal name As String)
        Dim label As New Label()

        label.Text = name
        ' The label's y is 12 + 26 * row, four pixels below the 8 + 26 * row used for boxes, so
        ' the label text sits level with the box text. On row 3 the label is at y 90 and its boxes
        ' at y 86.
        label.Location = New Point(8, 12 + 26 * row)
        label.AutoSize = True
        Controls.Add(label)
    End Sub

    ' Makes the box in the given row and column, with a range that holds every value its line can
    ' carry; a NumericUpDown clamps what is outside its range.
    Private Function Box(ByVal row As Integer, ByVal column As Integer, ByVal minimum As Decimal, ByVal maximum As Decimal, ByVal decimals As Integer) As NumericUpDown
        ' Every box is created as a SettingBox, so every numeric box on the form gets the
        ' edit-text override, even though callers see only a NumericUpDown.
        Dim b As New SettingBox()

        b.Minimum = minimum
        b.Maximum = maximum
        b.DecimalPlaces = decimals
        ' Columns are 74 pixels apart and each box is 70 wide, leaving 4 pixels between boxes.
        ' Column 1 starts at x 214 and column 12 at x 1028.
        b.Location = New Point(140 + 74 * column, 8 + 26 * row)
        b.Width = 70
        Controls.Add(b)
        Return b
    End Function

    ' Makes the check box of the given row.
    Private Function Check(ByVal row As Integer) As CheckBox
        Dim c As New CheckBox()

        ' Uses the same x as column 1 and the same 8 + 26 * row offset as the boxes, so a check
        ' box sits where the first box of its row would be.
        c.Location = New Point(214, 8 + 26 * row)
        c.AutoSize = True
        Controls.Add(c)
        Return c
    End Function

    ' Mono's NumericUpDown marks the text it writes when it formats its value, and takes the next
    ' change of the text for that write when the text stayed the same. The box then shows the new
    ' text but keeps its old Value. Clearing the mark after each format lets every text that is put
    ' into a box land in its Value, as it does on Windows.
    Private Class SettingBox
        Inherits NumericUpDown

        Protected Overrides Sub UpdateEditText()
            ' The base call must come first, because it writes the formatted text and sets the
            ' mark. Clearing the mark before the call would let the base set it again.
            MyBase.UpdateEditText()
            ChangingText = False
        End Sub
    End Class

End Class
