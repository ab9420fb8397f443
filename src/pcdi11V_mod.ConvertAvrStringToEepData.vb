' Converts a text record of tagged fields into a fixed layout in the shared dataArray, then sets
' dataArraySize. For each field, GetDataPosition finds a two-hex-digit tag such as "05:".
' GetDataLength then measures the value's span from that position. Visual Basic's implicit
' conversion turns the substring into a number, which may be scaled by 10, 1/10 or 1/100 before it
' is stored at a hard-coded offset. Repeated tags are read by passing an index to GetDataPosition,
' which fills 12- or 8-entry tables, while several tables hold constants instead of input.
Partial Module pcdi11V_mod

    ''' <summary>
    ''' Overwrites every dataArray entry from 0 through 455 and reads dataString without changing
    ''' it. For each field, GetDataLength must be given the position that GetDataPosition just
    ''' returned, so the two calls stay paired in that order throughout.
    ''' </summary>
    Public Sub ConvertAvrStringToEepData_pcdi11V(ByRef dataString As String)
        Dim i_temp As Integer
        Dim dec_pnt1, length1 As UInt32

        ' Tag "04:" is not measured with GetDataLength. Two fixed two-character pieces are taken
        ' instead, so at least four characters must follow the returned position.
        dec_pnt1 = GetDataPosition(dataString, "04:")
        dataArray(0) = dataString.Substring(dec_pnt1, 2)
        dataArray(1) = dataString.Substring(dec_pnt1 + 2, 2)

        ' The text is multiplied by 10 and rounded to an Integer, so "12.34" becomes 123.
        dec_pnt1 = GetDataPosition(dataString, "05:")
        length1 = GetDataLength(dataString, dec_pnt1)
        i_temp = dataString.Substring(dec_pnt1, length1) * 10
        ' The value is split into a little-endian word: "300.5" gives 3005 = &H0BBD, stored as
        ' &HBD and then &H0B. Bits above 16 are dropped, so values above 6553.5 wrap.
        dataArray(2) = i_temp And &HFF
        ' Masking with &HFF00 before the shift keeps the two's-complement bits of negative input:
        ' "-5" gives -50, stored as &HCE, &HFF.
        dataArray(3) = (i_temp And &HFF00) >> 8

        dec_pnt1 = GetDataPosition(dataString, "06:")
        length1 = GetDataLength(dataString, dec_pnt1)
        ' Dividing by 100 turns "1250" into 12.5, which is then narrowed to dataArray's element
        ' type on assignment.
        dataArray(4) = dataString.Substring(dec_pnt1, length1) / 100

        dec_pnt1 = GetDataPosition(dataString, "07:")
        length1 = GetDataLength(dataString, dec_pnt1)
        ' The tenfold division turns "85" into 8.5 before the store.
        dataArray(5) = dataString.Substring(dec_pnt1, length1) / 10

        dec_pnt1 = GetDataPosition(dataString, "08:")
        length1 = GetDataLength(dataString, dec_pnt1)
        ' Tags 08 and 09 are stored without scaling, converted directly from the text.
        dataArray(6) = dataString.Substring(dec_pnt1, length1)

        dec_pnt1 = GetDataPosition(dataString, "09:")
        length1 = GetDataLength(dataString, dec_pnt1)
        dataArray(7) = dataString.Substring(dec_pnt1, length1)

        ' Each of the 12 pairs gets &HAA, &H00, the little-endian form of 170, rather than input
        ' values. The same constant fills 80–103 and 152–175.
        For i As Byte = 0 To 11                  ' calib out curent low
            dataArray(8 + 2 * i) = &HAA
            dataArray(9 + 2 * i) = &H0
        Next

        For i As Byte = 0 To 11                  ' calib adc low
            ' The index i passed as the third argument separates the 12 readings of tag 0a. Each
            ' reading becomes a tenfold word at 32 + 2*i, so the table ends at 55.
            dec_pnt1 = GetDataPosition(dataString, "0a:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            i_temp = dataString.Substring(dec_pnt1, length1) * 10
            dataArray(32 + 2 * i) = i_temp And &HFF
            dataArray(33 + 2 * i) = (i_temp And &HFF00) >> 8
        Next

        For i As Byte = 0 To 11                  ' calib adc sample low
            ' This uses the same word encoding as the 0a table. Tags 0b, 0c, 0d, 0e and 0f start
            ' at 56, 104, 128, 176 and 200, and each spans 24 bytes.
            dec_pnt1 = GetDataPosition(dataString, "0b:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            i_temp = dataString.Substring(dec_pnt1, length1) * 10
            dataArray(56 + 2 * i) = i_temp And &HFF
            dataArray(57 + 2 * i) = (i_temp And &HFF00) >> 8
        Next

        For i As Byte = 0 To 11                  ' calib out curent high
            dataArray(80 + 2 * i) = &HAA
            dataArray(81 + 2 * i) = &H0
        Next

        For i As Byte = 0 To 11                  ' calib adc high
            dec_pnt1 = GetDataPosition(dataString, "0c:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            i_temp = dataString.Substring(dec_pnt1, length1) * 10
            dataArray(104 + 2 * i) = i_temp And &HFF
            dataArray(105 + 2 * i) = (i_temp And &HFF00) >> 8
        Next

        For i As Byte = 0 To 11                  ' calib adc sample high
            dec_pnt1 = GetDataPosition(dataString, "0d:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            i_temp = dataString.Substring(dec_pnt1, length1) * 10
            dataArray(128 + 2 * i) = i_temp And &HFF
            dataArray(129 + 2 * i) = (i_temp And &HFF00) >> 8
        Next

        For i As Byte = 0 To 11                  ' init current
            dataArray(152 + 2 * i) = &HAA
            dataArray(153 + 2 * i) = &H0
        Next

        For i As Byte = 0 To 11                  ' init current low
            dec_pnt1 = GetDataPosition(dataString, "0e:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            i_temp = dataString.Substring(dec_pnt1, length1) * 10
            dataArray(176 + 2 * i) = i_temp And &HFF
            dataArray(177 + 2 * i) = (i_temp And &HFF00) >> 8
        Next

        For i As Byte = 0 To 11                  ' init current high
            dec_pnt1 = GetDataPosition(dataString, "0f:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            i_temp = dataString.Substring(dec_pnt1, length1) * 10
            dataArray(200 + 2 * i) = i_temp And &HFF
            dataArray(201 + 2 * i) = (i_temp And &HFF00) >> 8
        Next

        For i As Byte = 0 To 11                  ' out current code positions
            ' Fixed positions 20, 30, … 130 are written for i = 0 to 11, and 130 still fits in one
            ' byte. The same sequence is written at 260 and 296, and at 408 with 8 entries (20 to
            ' 90).
            dataArray(224 + i) = 20 + 10 * i
        Next

        For i As Byte = 0 To 11                  ' out current code
            dec_pnt1 = GetDataPosition(dataString, "10:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            ' These are single entries scaled by 1/100 at 236–247. Tags 11, 12, 13, 14 and 15
            ' repeat the pattern at 248, 272, 284, 308 and 320.
            dataArray(236 + i) = dataString.Substring(dec_pnt1, length1) / 100
        Next

        For i As Byte = 0 To 11                  ' out current step
            dec_pnt1 = GetDataPosition(dataString, "11:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(248 + i) = dataString.Substring(dec_pnt1, length1) / 100
        Next

        For i As Byte = 0 To 11                  ' set current code positions
            dataArray(260 + i) = 20 + 10 * i
        Next

        For i As Byte = 0 To 11                  ' set current code
            dec_pnt1 = GetDataPosition(dataString, "12:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(272 + i) = dataString.Substring(dec_pnt1, length1) / 100
        Next

        For i As Byte = 0 To 11                  ' set current step
            dec_pnt1 = GetDataPosition(dataString, "13:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(284 + i) = dataString.Substring(dec_pnt1, length1) / 100
        Next

        For i As Byte = 0 To 11                  ' set current voltage codePositions
            dataArray(296 + i) = 20 + 10 * i
        Next

        For i As Byte = 0 To 11
            dec_pnt1 = GetDataPosition(dataString, "14:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(308 + i) = dataString.Substring(dec_pnt1, length1) / 100
        Next

        For i As Byte = 0 To 11                  ' set current voltage code
            dec_pnt1 = GetDataPosition(dataString, "15:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(320 + i) = dataString.Substring(dec_pnt1, length1) / 100
        Next


        ' The constant 5 precedes the two readings of tag 16, which go to 333 (index 0) and 334
        ' (index 1).
        dataArray(332) = 5
        dec_pnt1 = GetDataPosition(dataString, "16:")
        length1 = GetDataLength(dataString, dec_pnt1)
        dataArray(333) = dataString.Substring(dec_pnt1, length1)
        dec_pnt1 = GetDataPosition(dataString, "16:", 1)
        length1 = GetDataLength(dataString, dec_pnt1)
        dataArray(334) = dataString.Substring(dec_pnt1, length1)

        dec_pnt1 = GetDataPosition(dataString, "17:")
        length1 = GetDataLength(dataString, dec_pnt1)
        dataArray(335) = dataString.Substring(dec_pnt1, length1)

        dec_pnt1 = GetDataPosition(dataString, "18:")
        length1 = GetDataLength(dataString, dec_pnt1)
        ' This value is not scaled but is still split into two little-endian bytes, so "1000"
        ' gives &HE8, &H03. Tags 19, 1f and 20 use the same form.
        i_temp = dataString.Substring(dec_pnt1, length1)
        dataArray(336) = i_temp And &HFF
        dataArray(337) = (i_temp And &HFF00) >> 8

        dec_pnt1 = GetDataPosition(dataString, "19:")
        length1 = GetDataLength(dataString, dec_pnt1)
        i_temp = dataString.Substring(dec_pnt1, length1)
        dataArray(338) = i_temp And &HFF
        dataArray(339) = (i_temp And &HFF00) >> 8

        dec_pnt1 = GetDataPosition(dataString, "1a:")
        length1 = GetDataLength(dataString, dec_pnt1)
        ' The tenfold division turns "45" into 4.5.
        dataArray(340) = dataString.Substring(dec_pnt1, length1) / 10

        dec_pnt1 = GetDataPosition(dataString, "1b:")
        length1 = GetDataLength(dataString, dec_pnt1)
        dataArray(341) = dataString.Substring(dec_pnt1, length1)

        dec_pnt1 = GetDataPosition(dataString, "1c:")
        length1 = GetDataLength(dataString, dec_pnt1)
        ' Multiplication binds tighter than And, so only the low byte of the tenfold value is
        ' kept: "30" gives 300, and 300 And &HFF = 44.
        dataArray(342) = dataString.Substring(dec_pnt1, length1) * 10 And &HFF

        dec_pnt1 = GetDataPosition(dataString, "1d:")
        length1 = GetDataLength(dataString, dec_pnt1)
        ' Tag 1d has four readings. The first two are scaled by 1/100, and the last two, at 345
        ' and 346, are stored as given.
        dataArray(343) = dataString.Substring(dec_pnt1, length1) / 100

        dec_pnt1 = GetDataPosition(dataString, "1d:", 1)
        length1 = GetDataLength(dataString, dec_pnt1)
        dataArray(344) = dataString.Substring(dec_pnt1, length1) / 100

        dec_pnt1 = GetDataPosition(dataString, "1d:", 2)
        length1 = GetDataLength(dataString, dec_pnt1)
        dataArray(345) = dataString.Substring(dec_pnt1, length1)

        dec_pnt1 = GetDataPosition(dataString, "1d:", 3)
        length1 = GetDataLength(dataString, dec_pnt1)
        dataArray(346) = dataString.Substring(dec_pnt1, length1)

        dec_pnt1 = GetDataPosition(dataString, "1e:")
        length1 = GetDataLength(dataString, dec_pnt1)
        dataArray(347) = dataString.Substring(dec_pnt1, length1)


        dec_pnt1 = GetDataPosition(dataString, "1f:")
        length1 = GetDataLength(dataString, dec_pnt1)
        i_temp = dataString.Substring(dec_pnt1, length1)
        dataArray(348) = i_temp And &HFF
        dataArray(349) = (i_temp And &HFF00) >> 8

        dec_pnt1 = GetDataPosition(dataString, "20:")
        length1 = GetDataLength(dataString, dec_pnt1)
        i_temp = dataString.Substring(dec_pnt1, length1)
        dataArray(350) = i_temp And &HFF
        dataArray(351) = (i_temp And &HFF00) >> 8

        dec_pnt1 = GetDataPosition(dataString, "21:")
        length1 = GetDataLength(dataString, dec_pnt1)
        dataArray(352) = dataString.Substring(dec_pnt1, length1)

        dec_pnt1 = GetDataPosition(dataString, "22:")
        length1 = GetDataLength(dataString, dec_pnt1)
        dataArray(353) = dataString.Substring(dec_pnt1, length1)

        ' The constant 2 sits just before the five tag-23 readings.
        dataArray(354) = 2

        For i As Byte = 0 To 4                           ' Last change data
            ' The five readings, indexed 0 to 4, fill 355–359 and close the first contiguous
            ' block.
            dec_pnt1 = GetDataPosition(dataString, "23:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(355 + i) = dataString.Substring(dec_pnt1, length1)
        Next

        dataArray(421) = 0

        ' Eight entries fill 360–367, like the tables that follow.
        For i As Byte = 0 To 7                           ' correct power off duration
            dataArray(360 + i) = 100
        Next

        For i As Byte = 0 To 7                           ' correct power on duration
            ' From here on the tables have eight entries. Tags 24 to 28 are stored without scaling
            ' at 368, 376, 384, 392 and 400.
            dec_pnt1 = GetDataPosition(dataString, "24:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(368 + i) = dataString.Substring(dec_pnt1, length1)
        Next

        For i As Byte = 0 To 7                           ' power off duration
            dec_pnt1 = GetDataPosition(dataString, "25:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(376 + i) = dataString.Substring(dec_pnt1, length1)
        Next

        For i As Byte = 0 To 7                           ' power on duration
            dec_pnt1 = GetDataPosition(dataString, "26:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(384 + i) = dataString.Substring(dec_pnt1, length1)
        Next

        For i As Byte = 0 To 7                           ' set voltage high
            dec_pnt1 = GetDataPosition(dataString, "27:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(392 + i) = dataString.Substring(dec_pnt1, length1)
        Next

        For i As Byte = 0 To 7                           ' set voltage low
            dec_pnt1 = GetDataPosition(dataString, "28:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(400 + i) = dataString.Substring(dec_pnt1, length1)
        Next

        For i As Byte = 0 To 7                           ' set current codePositions
            dataArray(408 + i) = 20 + 10 * i
        Next

        For i As Byte = 0 To 7                           ' set current code
            dec_pnt1 = GetDataPosition(dataString, "29:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            ' Tags 29, 2a, 2b, 2c and 2d are each scaled by 1/100 into eight slots starting at
            ' 416, 424, 432, 440 and 448.
            dataArray(416 + i) = dataString.Substring(dec_pnt1, length1) / 100
        Next

        For i As Byte = 0 To 7                           ' set current step
            dec_pnt1 = GetDataPosition(dataString, "2a:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(424 + i) = dataString.Substring(dec_pnt1, length1) / 100
        Next

        For i As Byte = 0 To 7                           ' set voltage code
            dec_pnt1 = GetDataPosition(dataString, "2b:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(432 + i) = dataString.Substring(dec_pnt1, length1) / 100
        Next

        For i As Byte = 0 To 7                           ' correct current
            dec_pnt1 = GetDataPosition(dataString, "2c:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(440 + i) = dataString.Substring(dec_pnt1, length1) / 100
        Next

        For i As Byte = 0 To 7
            dec_pnt1 = GetDataPosition(dataString, "2d:", i)
            length1 = GetDataLength(dataString, dec_pnt1)
            dataArray(448 + i) = dataString.Substring(dec_pnt1, length1) / 100
        Next

        ' The size is one past the last index written: the tag-2d table ends at 455, so 456
        ' entries count as filled.
        dataArraySize = 448 + 8

    End Sub

End Module
