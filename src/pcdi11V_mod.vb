Partial Module pcdi11V_mod

    '  PCD38611/83410 variables
    '  ========================

    Public avrEepDataString As String
    ' get from fpass array
    Public avrDataString As String
    ' get from fpass array
    Public dataArraySize As UInteger
    ' get from fpass array
    Public dataArray(2048) As Byte

    ' the controller's version texts, shown on lines 01 to 04; the serial read sets them
    Public AvrDeviceVerTxt As String
    Public AvrBootVer As String
    Public AvrSoftwareVer As String
    ' four decimal digits, two for each of the image's first two bytes
    Public AvrDataVer As String

    ' set to 1 when a tag is missing from the text
    Public dataError As Integer

    '------------------------
    ' two hex digits to their byte, 0 to 255
    Public Function ConvertStrToDec(ByVal hexText As String) As Integer
        Return Convert.ToByte(hexText, 16)
    End Function

    ' two hex digits to their byte read as a signed value, -128 to 127, so "E7" gives -25
    Public Function ConvertStrToSignedDec(ByVal hexText As String) As Integer
        Return Convert.ToSByte(hexText, 16)
    End Function

    ' four hex digits to a 16-bit word stored low byte first, so "D204" gives 1234
    Public Function Convert16StrToDec(ByVal hexText As String) As Integer
        Return ConvertStrToDec(hexText.Substring(0, 2)) + 256 * ConvertStrToDec(hexText.Substring(2, 2))
    End Function

    '------------------------
    ' Gives the character position where value number index (from 0) of the line that begins
    ' with tag starts. The values follow "tag " and are separated by single spaces. A tag that no
    ' line begins with sets dataError to 1 and gives 0.
    Public Function GetDataPosition(ByVal text As String, ByVal tag As String, Optional ByVal index As Integer = 0) As UInteger
        Dim pos As Integer

        If text.StartsWith(tag) Then
            pos = 0
        Else
            pos = text.IndexOf(vbLf & tag)
            If pos < 0 Then
                dataError = 1
                Return 0
            End If
            pos = pos + 1
        End If

        pos = pos + tag.Length + 1
        For i As Integer = 1 To index
            pos = text.IndexOf(" ", pos) + 1
        Next
        Return pos
    End Function

    ' Gives the number of characters from position up to the next space or line break, or the
    ' end of the text.
    Public Function GetDataLength(ByVal text As String, ByVal position As UInteger) As UInteger
        Dim pos As Integer = text.IndexOfAny(New Char() {" "c, ControlChars.Cr, ControlChars.Lf}, position)

        If pos < 0 Then pos = text.Length
        Return pos - position
    End Function

End Module
