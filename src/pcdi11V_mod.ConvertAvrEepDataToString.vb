' Turns a character dump of the PCDI-11V settings into a readable listing with one line per
' setting: a two-character row tag, the values separated by spaces, and a label in angle brackets.
' Every field is cut from a fixed character offset in StringIn. Two-character fields go through
' ConvertStrToDec or ConvertStrToSignedDec, and four-character fields go through
' Convert16StrToDec. Some results are then scaled by dividing by 10.0, multiplying by 10 or 100,
' or appending "00" as text, before CStr turns them into text. Rows 01 to 04 come from the
' module-level version values rather than from StringIn, so whatever those hold at call time is
' printed. StringIn must be at least 908 characters long, because the last field starts at offset
' 906; shorter input makes Substring throw before any text is returned.
Partial Module pcdi11V_mod

    '------------------------
    ' display data for reading EEPROM data for v1.0 firmware PCDI-11V
    Public Function ConvertAvrEepDataToString_pcdi11v(ByVal StringIn As String) As String

        ' Tekst collects the whole listing one row at a time, and every row, the last included,
        ' ends with vbCrLf. The row tags run as text from 00 to 2d and do not match input offsets;
        ' for example, row 0a reads from offset 60.
        Dim Tekst As String
        ' Temp1 through TempC are scratch slots for up to twelve values per row and are reused by
        ' every block. Each block reassigns exactly the slots its own row prints, so no row shows
        ' a value left over from an earlier row; a new row must keep to that rule.
        Dim Temp1 As String
        Dim Temp2 As String
        Dim Temp3 As String
        Dim Temp4 As String
        Dim Temp5 As String
        Dim Temp6 As String
        Dim Temp7 As String
        Dim Temp8 As String
        Dim Temp9 As String
        Dim TempA As String
        Dim TempB As String
        Dim TempC As String

        ' build result string
        ' header init addresses
        Tekst = "00: " & vbCrLf
        ' Rows 01 to 04 print the module-level version fields exactly as they stand when this
        ' function is called, and nothing here checks them. Row 00 carries only its tag.
        Tekst += "01: " & AvrDeviceVerTxt & " <device ver>" & vbCrLf
        Tekst += "02: " & AvrBootVer & " <boot ver>" & vbCrLf
        Tekst += "03: " & AvrSoftwareVer & " <software ver>" & vbCrLf
        Tekst += "04: " & AvrDataVer & " <data ver>" & vbCrLf

        ' static angle
        Temp1 = CStr(Convert16StrToDec(StringIn.Substring(0, 4)) / 10.0)
        ' Characters 0 to 3 form one four-character field that is divided by 10.0, which gives a
        ' Double. A raw 125 therefore prints as 12.5 and a raw 120 as 12. CStr formats using the
        ' current culture, so the decimal separator may be a comma.
        Tekst += "05: " & Temp1 & " <static angle>" & vbCrLf

        ' rev limit
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(4, 2)) * 100)
        ' Characters 4 and 5 are multiplied by 100 as a number, so a raw 95 prints as 9500 and a
        ' raw 0 prints as 0. The rev tables further down append "00" as text instead, which gives
        ' a different result for zero.
        Tekst += "06: " & Temp1 & " <rev limit>" & vbCrLf

        ' delay comp
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(6, 2)) * 10)
        ' Delay comp at characters 6 and 7 is multiplied by 10, so a raw 12 prints as 120.
        Tekst += "07: " & Temp1 & " <delay comp>" & vbCrLf

        ' pulse per rev
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(8, 2)))
        ' Pulse per rev at characters 8 and 9 and the ignition setting number at 10 and 11 are
        ' printed unscaled. After offset 11 the next field read starts at 60, so characters 12 to
        ' 59 are never looked at here.
        Tekst += "08: " & Temp1 & " <pulse per rev>" & vbCrLf

        ' ign setting
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(10, 2)))
        Tekst += "09: " & Temp1 & " <ign setting nr>" & vbCrLf

        ' ign angle #1 TPS 0-33%
        Temp1 = CStr(Convert16StrToDec(StringIn.Substring(60, 4)) / 10.0)
        ' The first ignition angle table starts at offset 60 and holds twelve four-character
        ' entries, 48 characters in all. Each entry is divided by 10.0 like the static angle, so
        ' the table ends at character 107.
        Temp2 = CStr(Convert16StrToDec(StringIn.Substring(64, 4)) / 10.0)
        Temp3 = CStr(Convert16StrToDec(StringIn.Substring(68, 4)) / 10.0)
        Temp4 = CStr(Convert16StrToDec(StringIn.Substring(72, 4)) / 10.0)
        Temp5 = CStr(Convert16StrToDec(StringIn.Substring(76, 4)) / 10.0)
        Temp6 = CStr(Convert16StrToDec(StringIn.Substring(80, 4)) / 10.0)
        Temp7 = CStr(Convert16StrToDec(StringIn.Substring(84, 4)) / 10.0)
        Temp8 = CStr(Convert16StrToDec(StringIn.Substring(88, 4)) / 10.0)
        Temp9 = CStr(Convert16StrToDec(StringIn.Substring(92, 4)) / 10.0)
        TempA = CStr(Convert16StrToDec(StringIn.Substring(96, 4)) / 10.0)
        TempB = CStr(Convert16StrToDec(StringIn.Substring(100, 4)) / 10.0)
        TempC = CStr(Convert16StrToDec(StringIn.Substring(104, 4)) / 10.0)
        ' The twelve values are joined in input order with single spaces, and the label follows
        ' the last one.
        Tekst += "0a: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " " & Temp5 & " " & Temp6 & " " & Temp7 & " " & Temp8 & " " & Temp9 & " " & TempA & " " & TempB & " " & TempC & " <ign angle #1 TPS 0-33%>" & vbCrLf

        ' ign angle #2 TPS 0-33%
        Temp1 = CStr(Convert16StrToDec(StringIn.Substring(108, 4)) / 10.0)
        ' Table #2 starts right after table #1, at 108 = 60 + 48, and ends at 155.
        Temp2 = CStr(Convert16StrToDec(StringIn.Substring(112, 4)) / 10.0)
        Temp3 = CStr(Convert16StrToDec(StringIn.Substring(116, 4)) / 10.0)
        Temp4 = CStr(Convert16StrToDec(StringIn.Substring(120, 4)) / 10.0)
        Temp5 = CStr(Convert16StrToDec(StringIn.Substring(124, 4)) / 10.0)
        Temp6 = CStr(Convert16StrToDec(StringIn.Substring(128, 4)) / 10.0)
        Temp7 = CStr(Convert16StrToDec(StringIn.Substring(132, 4)) / 10.0)
        Temp8 = CStr(Convert16StrToDec(StringIn.Substring(136, 4)) / 10.0)
        Temp9 = CStr(Convert16StrToDec(StringIn.Substring(140, 4)) / 10.0)
        TempA = CStr(Convert16StrToDec(StringIn.Substring(144, 4)) / 10.0)
        TempB = CStr(Convert16StrToDec(StringIn.Substring(148, 4)) / 10.0)
        TempC = CStr(Convert16StrToDec(StringIn.Substring(152, 4)) / 10.0)
        Tekst += "0b: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " " & Temp5 & " " & Temp6 & " " & Temp7 & " " & Temp8 & " " & Temp9 & " " & TempA & " " & TempB & " " & TempC & " <ign angle #2 TPS 0-33%>" & vbCrLf

        ' ign angle #1 TPS 66%
        Temp1 = CStr(Convert16StrToDec(StringIn.Substring(204, 4)) / 10.0)
        ' The 66% band starts at 204, which is 144 characters after the 0-33% band at 60.
        ' Characters 156 to 203 are skipped. Moving or resizing any table means shifting every
        ' later offset in the function together.
        Temp2 = CStr(Convert16StrToDec(StringIn.Substring(208, 4)) / 10.0)
        Temp3 = CStr(Convert16StrToDec(StringIn.Substring(212, 4)) / 10.0)
        Temp4 = CStr(Convert16StrToDec(StringIn.Substring(216, 4)) / 10.0)
        Temp5 = CStr(Convert16StrToDec(StringIn.Substring(220, 4)) / 10.0)
        Temp6 = CStr(Convert16StrToDec(StringIn.Substring(224, 4)) / 10.0)
        Temp7 = CStr(Convert16StrToDec(StringIn.Substring(228, 4)) / 10.0)
        Temp8 = CStr(Convert16StrToDec(StringIn.Substring(232, 4)) / 10.0)
        Temp9 = CStr(Convert16StrToDec(StringIn.Substring(236, 4)) / 10.0)
        TempA = CStr(Convert16StrToDec(StringIn.Substring(240, 4)) / 10.0)
        TempB = CStr(Convert16StrToDec(StringIn.Substring(244, 4)) / 10.0)
        TempC = CStr(Convert16StrToDec(StringIn.Substring(248, 4)) / 10.0)
        Tekst += "0c: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " " & Temp5 & " " & Temp6 & " " & Temp7 & " " & Temp8 & " " & Temp9 & " " & TempA & " " & TempB & " " & TempC & " <ign angle #1 TPS 66%>" & vbCrLf

        ' ign angle #2 TPS 66%
        Temp1 = CStr(Convert16StrToDec(StringIn.Substring(252, 4)) / 10.0)
        ' Table #2 of the 66% band runs from 252 to 299. Characters 300 to 347 are skipped,
        ' keeping the 144-character step between bands.
        Temp2 = CStr(Convert16StrToDec(StringIn.Substring(256, 4)) / 10.0)
        Temp3 = CStr(Convert16StrToDec(StringIn.Substring(260, 4)) / 10.0)
        Temp4 = CStr(Convert16StrToDec(StringIn.Substring(264, 4)) / 10.0)
        Temp5 = CStr(Convert16StrToDec(StringIn.Substring(268, 4)) / 10.0)
        Temp6 = CStr(Convert16StrToDec(StringIn.Substring(272, 4)) / 10.0)
        Temp7 = CStr(Convert16StrToDec(StringIn.Substring(276, 4)) / 10.0)
        Temp8 = CStr(Convert16StrToDec(StringIn.Substring(280, 4)) / 10.0)
        Temp9 = CStr(Convert16StrToDec(StringIn.Substring(284, 4)) / 10.0)
        TempA = CStr(Convert16StrToDec(StringIn.Substring(288, 4)) / 10.0)
        TempB = CStr(Convert16StrToDec(StringIn.Substring(292, 4)) / 10.0)
        TempC = CStr(Convert16StrToDec(StringIn.Substring(296, 4)) / 10.0)
        Tekst += "0d: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " " & Temp5 & " " & Temp6 & " " & Temp7 & " " & Temp8 & " " & Temp9 & " " & TempA & " " & TempB & " " & TempC & " <ign angle #2 TPS 66%>" & vbCrLf

        ' ign angle #1 TPS 100%
        Temp1 = CStr(Convert16StrToDec(StringIn.Substring(348, 4)) / 10.0)
        ' The 100% band starts at 348 = 204 + 144. Its table #2 runs from 396 to 443, and
        ' characters 444 to 467 are then skipped before the rev tables.
        Temp2 = CStr(Convert16StrToDec(StringIn.Substring(352, 4)) / 10.0)
        Temp3 = CStr(Convert16StrToDec(StringIn.Substring(356, 4)) / 10.0)
        Temp4 = CStr(Convert16StrToDec(StringIn.Substring(360, 4)) / 10.0)
        Temp5 = CStr(Convert16StrToDec(StringIn.Substring(364, 4)) / 10.0)
        Temp6 = CStr(Convert16StrToDec(StringIn.Substring(368, 4)) / 10.0)
        Temp7 = CStr(Convert16StrToDec(StringIn.Substring(372, 4)) / 10.0)
        Temp8 = CStr(Convert16StrToDec(StringIn.Substring(376, 4)) / 10.0)
        Temp9 = CStr(Convert16StrToDec(StringIn.Substring(380, 4)) / 10.0)
        TempA = CStr(Convert16StrToDec(StringIn.Substring(384, 4)) / 10.0)
        TempB = CStr(Convert16StrToDec(StringIn.Substring(388, 4)) / 10.0)
        TempC = CStr(Convert16StrToDec(StringIn.Substring(392, 4)) / 10.0)
        Tekst += "0e: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " " & Temp5 & " " & Temp6 & " " & Temp7 & " " & Temp8 & " " & Temp9 & " " & TempA & " " & TempB & " " & TempC & " <ign angle #1 TPS 100%>" & vbCrLf

        ' ign angle #2 TPS 100%
        Temp1 = CStr(Convert16StrToDec(StringIn.Substring(396, 4)) / 10.0)
        Temp2 = CStr(Convert16StrToDec(StringIn.Substring(400, 4)) / 10.0)
        Temp3 = CStr(Convert16StrToDec(StringIn.Substring(404, 4)) / 10.0)
        Temp4 = CStr(Convert16StrToDec(StringIn.Substring(408, 4)) / 10.0)
        Temp5 = CStr(Convert16StrToDec(StringIn.Substring(412, 4)) / 10.0)
        Temp6 = CStr(Convert16StrToDec(StringIn.Substring(416, 4)) / 10.0)
        Temp7 = CStr(Convert16StrToDec(StringIn.Substring(420, 4)) / 10.0)
        Temp8 = CStr(Convert16StrToDec(StringIn.Substring(424, 4)) / 10.0)
        Temp9 = CStr(Convert16StrToDec(StringIn.Substring(428, 4)) / 10.0)
        TempA = CStr(Convert16StrToDec(StringIn.Substring(432, 4)) / 10.0)
        TempB = CStr(Convert16StrToDec(StringIn.Substring(436, 4)) / 10.0)
        TempC = CStr(Convert16StrToDec(StringIn.Substring(440, 4)) / 10.0)
        Tekst += "0f: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " " & Temp5 & " " & Temp6 & " " & Temp7 & " " & Temp8 & " " & Temp9 & " " & TempA & " " & TempB & " " & TempC & " <ign angle #2 TPS 100%>" & vbCrLf

        ' ign rev #1 TPS 0-33%
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(468, 2)))
        ' The rev tables hold twelve two-character entries each, 24 characters per table. The
        ' first one covers 468 to 491 and is read through ConvertStrToDec without numeric scaling.
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(470, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(472, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(474, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(476, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(478, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(480, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(482, 2)))
        Temp9 = CStr(ConvertStrToDec(StringIn.Substring(484, 2)))
        TempA = CStr(ConvertStrToDec(StringIn.Substring(486, 2)))
        TempB = CStr(ConvertStrToDec(StringIn.Substring(488, 2)))
        TempC = CStr(ConvertStrToDec(StringIn.Substring(490, 2)))
        ' Each rev value gets the text "00" appended instead of being multiplied. A raw 45 shows
        ' as 4500, a raw 100 as 10000, and a raw 0 as 000, not 0 as the rev limit row would print.
        Tekst += "10: " & Temp1 & "00 " & Temp2 & "00 " & Temp3 & "00 " & Temp4 & "00 " & Temp5 & "00 " & Temp6 & "00 " & Temp7 & "00 " & Temp8 & "00 " & Temp9 & "00 " & TempA & "00 " & TempB & "00 " & TempC & "00 <ign rev #1 TPS 0-33%>" & vbCrLf

        ' ign rev #2 TPS 0-33%
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(492, 2)))
        ' Table #2 follows directly at 492. Characters 516 to 539 are skipped, so the rev bands
        ' sit 72 characters apart: 468, 540 and 612.
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(494, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(496, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(498, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(500, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(502, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(504, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(506, 2)))
        Temp9 = CStr(ConvertStrToDec(StringIn.Substring(508, 2)))
        TempA = CStr(ConvertStrToDec(StringIn.Substring(510, 2)))
        TempB = CStr(ConvertStrToDec(StringIn.Substring(512, 2)))
        TempC = CStr(ConvertStrToDec(StringIn.Substring(514, 2)))
        Tekst += "11: " & Temp1 & "00 " & Temp2 & "00 " & Temp3 & "00 " & Temp4 & "00 " & Temp5 & "00 " & Temp6 & "00 " & Temp7 & "00 " & Temp8 & "00 " & Temp9 & "00 " & TempA & "00 " & TempB & "00 " & TempC & "00 <ign rev #2 TPS 0-33%>" & vbCrLf

        ' ign rev #1 TPS 66%
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(540, 2)))
        ' The 66% rev band starts at 540 = 468 + 72. Its table #2 at 564 to 587 is followed by a
        ' skip of characters 588 to 611.
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(542, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(544, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(546, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(548, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(550, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(552, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(554, 2)))
        Temp9 = CStr(ConvertStrToDec(StringIn.Substring(556, 2)))
        TempA = CStr(ConvertStrToDec(StringIn.Substring(558, 2)))
        TempB = CStr(ConvertStrToDec(StringIn.Substring(560, 2)))
        TempC = CStr(ConvertStrToDec(StringIn.Substring(562, 2)))
        Tekst += "12: " & Temp1 & "00 " & Temp2 & "00 " & Temp3 & "00 " & Temp4 & "00 " & Temp5 & "00 " & Temp6 & "00 " & Temp7 & "00 " & Temp8 & "00 " & Temp9 & "00 " & TempA & "00 " & TempB & "00 " & TempC & "00 <ign rev #1 TPS 66%>" & vbCrLf

        ' ign rev #2 TPS 66%
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(564, 2)))
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(566, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(568, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(570, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(572, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(574, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(576, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(578, 2)))
        Temp9 = CStr(ConvertStrToDec(StringIn.Substring(580, 2)))
        TempA = CStr(ConvertStrToDec(StringIn.Substring(582, 2)))
        TempB = CStr(ConvertStrToDec(StringIn.Substring(584, 2)))
        TempC = CStr(ConvertStrToDec(StringIn.Substring(586, 2)))
        Tekst += "13: " & Temp1 & "00 " & Temp2 & "00 " & Temp3 & "00 " & Temp4 & "00 " & Temp5 & "00 " & Temp6 & "00 " & Temp7 & "00 " & Temp8 & "00 " & Temp9 & "00 " & TempA & "00 " & TempB & "00 " & TempC & "00 <ign rev #2 TPS 66%>" & vbCrLf

        ' ign rev #1 TPS 100%
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(612, 2)))
        ' The 100% rev band starts at 612 = 540 + 72. Its table #2 at 636 to 659 ends the ignition
        ' rev group.
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(614, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(616, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(618, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(620, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(622, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(624, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(626, 2)))
        Temp9 = CStr(ConvertStrToDec(StringIn.Substring(628, 2)))
        TempA = CStr(ConvertStrToDec(StringIn.Substring(630, 2)))
        TempB = CStr(ConvertStrToDec(StringIn.Substring(632, 2)))
        TempC = CStr(ConvertStrToDec(StringIn.Substring(634, 2)))
        Tekst += "14: " & Temp1 & "00 " & Temp2 & "00 " & Temp3 & "00 " & Temp4 & "00 " & Temp5 & "00 " & Temp6 & "00 " & Temp7 & "00 " & Temp8 & "00 " & Temp9 & "00 " & TempA & "00 " & TempB & "00 " & TempC & "00 <ign rev #1 TPS 100%>" & vbCrLf

        ' ign rev #2 TPS 100%
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(636, 2)))
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(638, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(640, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(642, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(644, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(646, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(648, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(650, 2)))
        Temp9 = CStr(ConvertStrToDec(StringIn.Substring(652, 2)))
        TempA = CStr(ConvertStrToDec(StringIn.Substring(654, 2)))
        TempB = CStr(ConvertStrToDec(StringIn.Substring(656, 2)))
        TempC = CStr(ConvertStrToDec(StringIn.Substring(658, 2)))
        Tekst += "15: " & Temp1 & "00 " & Temp2 & "00 " & Temp3 & "00 " & Temp4 & "00 " & Temp5 & "00 " & Temp6 & "00 " & Temp7 & "00 " & Temp8 & "00 " & Temp9 & "00 " & TempA & "00 " & TempB & "00 " & TempC & "00 <ign rev #2 TPS 100%>" & vbCrLf

        ' nr ign points
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(662, 2)))
        ' Characters 660 and 661 are skipped. The two ignition point counts at 662 and 664 are
        ' printed unscaled on one row.
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(664, 2)))
        Tekst += "16: " & Temp1 & " " & Temp2 & " <nr ign points>" & vbCrLf

        ' enable TPS
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(666, 2)))
        ' Enable TPS is the single two-character field at 666, printed as converted.
        Tekst += "17: " & Temp1 & " <enable TPS>" & vbCrLf

        ' TPS close
        Temp1 = CStr(Convert16StrToDec(StringIn.Substring(668, 4)))
        ' TPS close at 668 and TPS open at 672 are four-character fields printed without the
        ' division by 10.0 that the angle tables get, so a raw 512 prints as 512.
        Tekst += "18: " & Temp1 & " <TPS close>" & vbCrLf

        ' TPS open
        Temp1 = CStr(Convert16StrToDec(StringIn.Substring(672, 4)))
        Tekst += "19: " & Temp1 & " <TPS open>" & vbCrLf

        ' kill time
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(676, 2)) * 10)
        ' Kill time at 676 is multiplied by 10, so a raw 5 prints as 50.
        Tekst += "1a: " & Temp1 & " <kill time>" & vbCrLf

        ' ign sw
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(678, 2)))
        ' The ignition switch field at 678 is printed as converted.
        Tekst += "1b: " & Temp1 & " <ign sw>" & vbCrLf

        ' advance
        Temp1 = CStr(ConvertStrToSignedDec(StringIn.Substring(680, 2)) / 10.0)
        ' Advance at 680 goes through ConvertStrToSignedDec and is then divided by 10.0. A result
        ' of -15 prints as -1.5, and 25 prints as 2.5.
        Tekst += "1c: " & Temp1 & " <advance>" & vbCrLf

        ' power jet
        Temp1 = CStr(ConvertStrToSignedDec(StringIn.Substring(682, 2)) * 100)
        ' The power jet row reads four consecutive two-character fields from 682 to 689, all
        ' through ConvertStrToSignedDec. Only the first two are multiplied by 100, so a result of
        ' 30 prints as 3000; the last two are printed as they come back.
        Temp2 = CStr(ConvertStrToSignedDec(StringIn.Substring(684, 2)) * 100)
        Temp3 = CStr(ConvertStrToSignedDec(StringIn.Substring(686, 2)))
        Temp4 = CStr(ConvertStrToSignedDec(StringIn.Substring(688, 2)))
        Tekst += "1d: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " <power jet>" & vbCrLf

        ' pv setting
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(690, 2)))
        ' The pv setting number at 690 is printed unscaled.
        Tekst += "1e: " & Temp1 & " <pv setting nr>" & vbCrLf

        ' pv close
        Temp1 = CStr(Convert16StrToDec(StringIn.Substring(692, 4)))
        ' Pv close at 692 and pv open at 696 are four-character fields printed without scaling, in
        ' the same way as TPS close and open.
        Tekst += "1f: " & Temp1 & " <pv close>" & vbCrLf

        ' pv open
        Temp1 = CStr(Convert16StrToDec(StringIn.Substring(696, 4)))
        Tekst += "20: " & Temp1 & " <pv open>" & vbCrLf

        ' pv deviation
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(700, 2)))
        ' Pv deviation at 700 and pv test at 702 are printed unscaled. Characters 704 and 705 are
        ' then skipped before the pv point counts.
        Tekst += "21: " & Temp1 & " <pv deviation>" & vbCrLf

        ' pv test
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(702, 2)))
        Tekst += "22: " & Temp1 & " <pv test>" & vbCrLf

        ' nr pv points
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(706, 2)))
        ' Five pv point counts are read from 706 to 715. Characters 716 to 731 are skipped before
        ' the pv angle tables.
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(708, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(710, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(712, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(714, 2)))
        Tekst += "23: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " " & Temp5 & " <nr pv points>" & vbCrLf

        ' pv angle #1
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(732, 2)))
        ' Each pv angle table holds eight two-character entries, 16 characters, printed without
        ' scaling, unlike the ignition angle tables, which use four-character fields divided by
        ' 10.0.
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(734, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(736, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(738, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(740, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(742, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(744, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(746, 2)))
        Tekst += "24: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " " & Temp5 & " " & Temp6 & " " & Temp7 & " " & Temp8 & " <pv angle #1>" & vbCrLf

        ' pv angle #2
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(748, 2)))
        ' The five pv angle tables lie back to back at 732, 748, 764, 780 and 796, each 16
        ' characters after the one before.
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(750, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(752, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(754, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(756, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(758, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(760, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(762, 2)))
        Tekst += "25: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " " & Temp5 & " " & Temp6 & " " & Temp7 & " " & Temp8 & " <pv angle #2>" & vbCrLf

        ' pv angle #3
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(764, 2)))
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(766, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(768, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(770, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(772, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(774, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(776, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(778, 2)))
        Tekst += "26: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " " & Temp5 & " " & Temp6 & " " & Temp7 & " " & Temp8 & " <pv angle #3>" & vbCrLf

        ' pv angle #4
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(780, 2)))
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(782, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(784, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(786, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(788, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(790, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(792, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(794, 2)))
        Tekst += "27: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " " & Temp5 & " " & Temp6 & " " & Temp7 & " " & Temp8 & " <pv angle #4>" & vbCrLf

        ' pv angle #5
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(796, 2)))
        ' Table #5 ends at 811. Characters 812 to 827 are skipped before the pv rev tables.
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(798, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(800, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(802, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(804, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(806, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(808, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(810, 2)))
        Tekst += "28: " & Temp1 & " " & Temp2 & " " & Temp3 & " " & Temp4 & " " & Temp5 & " " & Temp6 & " " & Temp7 & " " & Temp8 & " <pv angle #5>" & vbCrLf

        ' pv rev #1
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(828, 2)))
        ' The pv rev tables hold eight two-character entries each and append "00" as text like the
        ' ignition rev tables. A raw 60 shows as 6000, and a raw 0 as 000.
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(830, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(832, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(834, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(836, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(838, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(840, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(842, 2)))
        Tekst += "29: " & Temp1 & "00 " & Temp2 & "00 " & Temp3 & "00 " & Temp4 & "00 " & Temp5 & "00 " & Temp6 & "00 " & Temp7 & "00 " & Temp8 & "00 <pv rev #1>" & vbCrLf

        ' pv rev #2
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(844, 2)))
        ' The pv rev tables follow each other 16 characters apart: 828, 844, 860, 876 and 892.
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(846, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(848, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(850, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(852, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(854, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(856, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(858, 2)))
        Tekst += "2a: " & Temp1 & "00 " & Temp2 & "00 " & Temp3 & "00 " & Temp4 & "00 " & Temp5 & "00 " & Temp6 & "00 " & Temp7 & "00 " & Temp8 & "00 <pv rev #2>" & vbCrLf

        ' pv rev #3
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(860, 2)))
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(862, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(864, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(866, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(868, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(870, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(872, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(874, 2)))
        Tekst += "2b: " & Temp1 & "00 " & Temp2 & "00 " & Temp3 & "00 " & Temp4 & "00 " & Temp5 & "00 " & Temp6 & "00 " & Temp7 & "00 " & Temp8 & "00 <pv rev #3>" & vbCrLf

        ' pv rev #4
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(876, 2)))
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(878, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(880, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(882, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(884, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(886, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(888, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(890, 2)))
        Tekst += "2c: " & Temp1 & "00 " & Temp2 & "00 " & Temp3 & "00 " & Temp4 & "00 " & Temp5 & "00 " & Temp6 & "00 " & Temp7 & "00 " & Temp8 & "00 <pv rev #4>" & vbCrLf

        ' pv rev #5
        Temp1 = CStr(ConvertStrToDec(StringIn.Substring(892, 2)))
        ' Table #5 covers 892 to 907, and this is the furthest the function reads, which is why
        ' StringIn needs at least 908 characters.
        Temp2 = CStr(ConvertStrToDec(StringIn.Substring(894, 2)))
        Temp3 = CStr(ConvertStrToDec(StringIn.Substring(896, 2)))
        Temp4 = CStr(ConvertStrToDec(StringIn.Substring(898, 2)))
        Temp5 = CStr(ConvertStrToDec(StringIn.Substring(900, 2)))
        Temp6 = CStr(ConvertStrToDec(StringIn.Substring(902, 2)))
        Temp7 = CStr(ConvertStrToDec(StringIn.Substring(904, 2)))
        Temp8 = CStr(ConvertStrToDec(StringIn.Substring(906, 2)))
        Tekst += "2d: " & Temp1 & "00 " & Temp2 & "00 " & Temp3 & "00 " & Temp4 & "00 " & Temp5 & "00 " & Temp6 & "00 " & Temp7 & "00 " & Temp8 & "00 <pv rev #5>" & vbCrLf


        ' Exceptions from Substring or from the conversion helpers are not caught in this function
        ' and reach the caller instead of a partial listing.
        Return (Tekst)

    End Function


End Module
