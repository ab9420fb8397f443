''' <summary>
''' Stand-in for the ignition controller, which can't be had here. It plays the controller on its
''' standard input and output, one line a request, and keeps the controller's four lines (device
''' text, boot version, software version, and the EEPROM image as hex, byte 0 first) in the text
''' file named on its command line. socat joins it to a pseudo-terminal that the program opens as
''' its serial port (stubs/start.sh).
''' </summary>
Module Controller

    Sub Main(ByVal args() As String)
        Dim file As String = args(0)
        Dim request As String
        Dim stored() As String

        request = Console.ReadLine()
        Do While request IsNot Nothing
            request = request.TrimEnd(ControlChars.Cr)
            stored = IO.File.ReadAllLines(file)
            If request = "R" Then
                ' the four lines as they are kept
                For i As Integer = 0 To 3
                    Console.WriteLine(stored(i))
                Next
            ElseIf request.StartsWith("W") Then
                ' the new image in place of the old one
                stored(3) = request.Substring(1)
                IO.File.WriteAllLines(file, stored)
                Console.WriteLine("OK")
            End If
            Console.Out.Flush()
            request = Console.ReadLine()
        Loop
    End Sub

End Module
