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

End Module
