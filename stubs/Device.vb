' Stand-in for the measuring device (an optical power meter and light source on one serial line).
' socat hands it the far end of the line as standard input and output. It answers the commands
' that Form1 sends: "n" its name, "X" and a code the source's wavelength, "l" the meter's
' wavelength, "1" steps the meter to its next wavelength, "v" the meter's reading in dBm.
Imports System.Globalization
Imports System.IO

Module Device
    ' Source codes 1 to 6 as Form1.onerun sends them; the meter steps round the same list.
    ReadOnly wavelengths As Integer() = {1310, 1490, 1550, 1625, 850, 1300}
    ' Loss in dB of the fibre under test at each wavelength above.
    ReadOnly losses As Double() = {0.7, 0.5, 0.4, 0.6, 5.0, 1.8}
    Const sourceLevel As Double = -3.0
    Const noLight As Double = -70.0

    Sub Main()
        Dim port As Stream = Console.OpenStandardInput()
        Dim answer As Stream = Console.OpenStandardOutput()
        Dim source As Integer = -1
        Dim meter As Integer = 0
        Dim afterX As Boolean = False
        Dim received As Integer = port.ReadByte()
        Do While received >= 0
            Dim command As Char = ChrW(received)
            Dim reply As String = ""
            If afterX Then
                afterX = False
                Dim code As Integer = AscW(command) - AscW("1"c)
                If code >= 0 AndAlso code < wavelengths.Length Then
                    source = code
                    reply = command
                End If
            ElseIf command = "X"c Then
                afterX = True
            ElseIf command = "n"c Then
                reply = "OPM device stand-in" & vbCrLf
            ElseIf command = "l"c Then
                reply = wavelengths(meter).ToString().PadLeft(4) & vbCrLf
            ElseIf command = "1"c Then
                meter = (meter + 1) Mod wavelengths.Length
            ElseIf command = "v"c Then
                Dim level As Double = noLight
                If source = meter Then level = sourceLevel - losses(meter)
                reply = level.ToString("0.00", CultureInfo.InvariantCulture) & vbCrLf
            End If
            If reply.Length > 0 Then
                Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes(reply)
                answer.Write(bytes, 0, bytes.Length)
                answer.Flush()
            End If
            received = port.ReadByte()
        Loop
    End Sub
End Module
