<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The module's routines as the program joins them: the image's hex through the decoder into
''' Form1, and Form1 through the collector and the encoder back to the image.
''' </summary>
Public Class ModuleTests

    ' A whole image as the controller keeps it: a value of its own in each setting, and the
    ' fixed bytes that the encoder writes itself.
    Friend Shared Function MakeImage() As Byte()
        ' 456 bytes, indices 0 to 455, the size the encoder reports in dataArraySize.
        Dim image(455) As Byte

        image(0) = 1                                ' data version 0102
        image(1) = 2
        image(2) = &HD2                             ' static angle 1234 / 10
        image(3) = &H4
        image(4) = 120                              ' rev limit 12000
        image(5) = 25                               ' delay comp 250
        image(6) = 1
        image(7) = 2
        For i As Integer = 0 To 11
            image(8 + 2 * i) = &HAA
            image(80 + 2 * i) = &HAA
            image(152 + 2 * i) = &HAA
            image(224 + i) = 20 + 10 * i
            image(260 + i) = 20 + 10 * i
            image(296 + i) = 20 + 10 * i
            For Each angles As Integer In {32, 56, 104, 128, 176, 200}
                ' words above 255, so that the high byte counts
                image(angles + 2 * i) = (angles + 7 * i) And &HFF
                ' Low byte 32 plus 7 a step, high byte 1: at 32 the words run 288, 295, 302, which
                ' the decoder shows as 28.8, 29.5, 30.2.
                image(angles + 2 * i + 1) = 1
            Next
            For Each revs As Integer In {236, 248, 272, 284, 308, 320}
                ' Adding revs Mod 7 gives each row its own values: 236 Mod 7 is 5, so that row
                ' starts 15, 25, shown in hundreds as 1500, 2500.
                image(revs + i) = 10 + 10 * i + revs Mod 7
            Next
        Next
        image(332) = 5
        image(333) = 12                             ' ign points
        image(334) = 10
        image(335) = 1                              ' enable TPS
        image(336) = &H23                           ' TPS close 291
        image(337) = &H1
        image(338) = &H45                           ' TPS open 837
        image(339) = &H3
        image(340) = 15                             ' kill time 150
        image(341) = 0                              ' ign sw
        image(342) = &HE7                           ' advance -25 / 10
        image(343) = 85                             ' power jet 8500 8000 30 25
        image(344) = 80
        image(345) = 30
        image(346) = 25
        image(347) = 3                              ' pv setting
        image(348) = &H0                            ' pv close 512
        image(349) = &H2
        image(350) = &H10                           ' pv open 784
        image(351) = &H3
        image(352) = 6                              ' pv deviation
        image(353) = 1                              ' pv test
        image(354) = 2
        For i As Integer = 0 To 4
            image(355 + i) = 4 + i                  ' pv points
        Next
        For i As Integer = 0 To 7
            image(360 + i) = 100
        Next
        For i As Integer = 0 To 39
            image(368 + i) = 5 + 3 * i              ' pv angles
            image(416 + i) = 30 + 2 * i             ' pv revs
        Next
        For i As Integer = 0 To 7
            image(408 + i) = 20 + 10 * i
        Next
        Return image
    End Function

    ' The image as hex, two digits a byte.
    Friend Shared Function HexOf(ByVal image() As Byte) As String
        Return BitConverter.ToString(image).Replace("-", "")
    End Function

    ' The settings text of MakeImage; the decoder's offsets start at byte 2.
    Private Shared Function DecodedText() As String
        AvrDataVer = "0102"
        ' Four hex digits, bytes 0 and 1, are dropped; AvrDataVer holds those version bytes
        ' instead, and the encoder test expects them back as 1 and 2.
        Return ConvertAvrEepDataToString_pcdi11v(HexOf(MakeImage()).Substring(4))
    End Function

    <Fact>
    Public Sub ImageComesBackFromForm1AsTheSameBytes()
        Dim image() As Byte = MakeImage()

        ' a new window and an empty image, as when the program starts
        DalveLin.My.MyProject.Forms.Form1 = Nothing
        ' Cleared so that any byte matching afterwards was written by the round trip, not left
        ' from an earlier test.
        Array.Clear(dataArray, 0, dataArray.Length)
        AvrDataVer = "0102"
        ' The program's path: image hex to text, text into Form1's boxes, boxes collected back
        ' into avrDataString, and that text encoded into dataArray.
        avrDataString = ConvertAvrEepDataToString_pcdi11v(HexOf(image).Substring(4))
        ShowDataString_pcdi11v()
        CollectData_pcdi11v()
        ConvertAvrStringToEepData_pcdi11V(avrDataString)

        Assert.Equal(456UI, dataArraySize)
        Assert.Equal(HexOf(image), HexOf(dataArray.Take(456).ToArray()))
    End Sub

    <Fact>
    Public Sub DecoderReadsWordsLowByteFirstSignedBytesAndScales()
        Dim text As String = DecodedText()

        ' Bytes D2 04 read low byte first are 1234, a tenth of which is 123.4; byte 4 is kept in
        ' hundreds and byte 5 in tens.
        Assert.Contains("05: 123.4 <static angle>" & vbCrLf, text)
        Assert.Contains("06: 12000 <rev limit>" & vbCrLf, text)
        Assert.Contains("07: 250 <delay comp>" & vbCrLf, text)
        Assert.Contains("0a: 28.8 29.5 30.2 ", text)
        Assert.Contains("10: 1500 2500 ", text)
        Assert.Contains("18: 291 <TPS close>" & vbCrLf, text)
        Assert.Contains("1a: 150 <kill time>" & vbCrLf, text)
        Assert.Contains("1c: -2.5 <advance>" & vbCrLf, text)
        Assert.Contains("1d: 8500 8000 30 25 <power jet>" & vbCrLf, text)
        Assert.Contains("2d: 9400 ", text)
    End Sub

    <Fact>
    Public Sub EncoderUndoesTheScalesAndStoresWordsLowByteFirst()
        Dim text As String = DecodedText()

        ' Each value is put at the top of its range: 6553.4 is 65534, FE FF low byte first, while
        ' 25500 and 2550 undo their scales to 255.
        text = text.Replace("05: 123.4 ", "05: 6553.4 ").Replace("06: 12000 ", "06: 25500 ")
        text = text.Replace("07: 250 ", "07: 2550 ").Replace("1c: -2.5 ", "1c: 12.7 ")
        ' 65534 at TPS close is FE FF at bytes 336 and 337; 300 in hundreds is 3 at byte 343, and
        ' 12.7 in tenths is 127 at byte 342.
        text = text.Replace("18: 291 ", "18: 65534 ").Replace("1d: 8500 ", "1d: 300 ")
        ConvertAvrStringToEepData_pcdi11V(text)

        Assert.Equal(New Byte() {&HFE, &HFF, 255, 255}, dataArray.Skip(2).Take(4).ToArray())
        Assert.Equal(127, dataArray(342))
        Assert.Equal(New Byte() {&HFE, &HFF}, dataArray.Skip(336).Take(2).ToArray())
        Assert.Equal(3, dataArray(343))
        ' Bytes 0 and 1 are not in the text, so they match the "0102" that DecodedText put in
        ' AvrDataVer.
        Assert.Equal(New Byte() {1, 2}, dataArray.Take(2).ToArray())
    End Sub

    <Fact>
    Public Sub EncoderWritesItsFixedBytesWhateverTheImageHeld()
        ' Every byte starts as &H55, so any asserted byte below was written by the encoder, not
        ' left over.
        For i As Integer = 0 To 455
            dataArray(i) = &H55
        Next
        ConvertAvrStringToEepData_pcdi11V(DecodedText())

        For i As Integer = 0 To 11
            Assert.Equal(&HAA, dataArray(8 + 2 * i))
            Assert.Equal(0, dataArray(81 + 2 * i))
            Assert.Equal(&HAA, dataArray(152 + 2 * i))
            Assert.Equal(20 + 10 * i, dataArray(260 + i))
        Next
        Assert.Equal(5, dataArray(332))
        Assert.Equal(2, dataArray(354))
        Assert.Equal(100, dataArray(366))
        Assert.Equal(100, dataArray(367))
        Assert.Equal(90, dataArray(415))
        ' dataArray is shared module state and the assembly runs tests one at a time; clearing it
        ' keeps the &H55 fill out of later tests.
        Array.Clear(dataArray, 0, dataArray.Length)
    End Sub

    <Fact>
    Public Sub ValueIsFoundByItsIndexOnTheLineItsTagBegins()
        Dim text As String = "00: " & vbCrLf & "01: 16: <device ver>" & vbCrLf & "16: 12 10 <nr ign points>" & vbCrLf & "17: 1"

        dataError = 0
        Assert.Equal(CUInt(text.IndexOf("10 ")), GetDataPosition(text, "16:", 1))
        ' GetDataLength counts the values after the tag: two for "12 10", one for the last line
        ' with no line break, none for an empty line.
        Assert.Equal(2UI, GetDataLength(text, GetDataPosition(text, "16:")))
        Assert.Equal(1UI, GetDataLength(text, GetDataPosition(text, "17:")))
        Assert.Equal(0UI, GetDataLength(text, GetDataPosition(text, "00:")))
        Assert.Equal(0, dataError)

        ' A tag that begins no line sets dataError to 1; it was reset to 0 first because it is
        ' shared.
        GetDataPosition(text, "18:")
        Assert.Equal(1, dataError)
    End Sub

    <Fact>
    Public Sub BoxFilledAgainAfterItWasReadKeepsTheNewValue()
        avrDataString = DecodedText()
        ShowDataString_pcdi11v()
        CollectData_pcdi11v()
        ' The second text changes values already collected, so ShowDataString_pcdi11v must put the
        ' new ones into boxes that were filled before.
        avrDataString = avrDataString.Replace("06: 12000 ", "06: 9000 ").Replace("0a: 28.8 ", "0a: 12 ")
        ShowDataString_pcdi11v()

        Assert.Equal(9000D, DalveLin.My.MyProject.Forms.Form1.RevLimit.Value)
        Assert.Equal(12D, DalveLin.My.MyProject.Forms.Form1.Ign1Tps1Angle1.Value)
        ' 25500 is 255 in hundreds, the largest value a byte holds.
        Assert.Equal(25500D, DalveLin.My.MyProject.Forms.Form1.Ign1Tps1Rpm12.Maximum)
    End Sub

End Class
