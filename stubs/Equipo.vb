' Stand-in for the data-logging device, which this machine lacks. Its standard input and output are
' the serial line (socat joins them to a pty). Arguments: the name, the serial number and a file of
' records, one a line: month day hour minute tenths year.
Module Equipo

    Dim salida As IO.Stream = Console.OpenStandardOutput()

    Sub Main(ByVal args() As String)
        ' Blocks 0 to 12 of 256 records of 10 bytes; what the file does not fill stays erased (&HFF).
        Dim memoria(13 * 2560 - 1) As Byte
        For posicion = 0 To memoria.Length - 1
            memoria(posicion) = &HFF
        Next
        Dim inicio As Integer = 0
        For Each linea In IO.File.ReadAllLines(args(2))
            Dim campos() As String = linea.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If campos.Length = 0 Then Continue For
            Dim decimas As UInteger = CUInt(campos(4))
            memoria(inicio) = CByte(campos(0))
            memoria(inicio + 1) = CByte(campos(1))
            memoria(inicio + 2) = CByte(campos(2))
            memoria(inicio + 3) = CByte(campos(3))
            For octeto = 0 To 3
                memoria(inicio + 4 + octeto) = CByte((decimas >> (8 * octeto)) And &HFF)
            Next
            memoria(inicio + 8) = 0
            memoria(inicio + 9) = CByte(campos(5))
            inicio = inicio + 10
        Next

        Dim entrada As IO.Stream = Console.OpenStandardInput()
        Dim recibido As String = ""
        Escribe(Text.Encoding.ASCII.GetBytes("ONLINE"))
        Dim letra As Integer = entrada.ReadByte()
        While letra >= 0
            recibido = recibido + ChrW(letra)
            Dim peticion = Text.RegularExpressions.Regex.Match(recibido, "(BLK(99|0[0-9]|1[0-2])|ALL)$")
            If peticion.Success Then
                Escribe(Text.Encoding.ASCII.GetBytes("ACK"))
                If peticion.Groups(2).Value = "99" Then
                    Escribe(Text.Encoding.ASCII.GetBytes(args(0).PadRight(10).Substring(0, 10) + args(1).PadRight(10).Substring(0, 10)))
                ElseIf peticion.Groups(2).Success Then
                    Dim bloque(2559) As Byte
                    Array.Copy(memoria, CInt(peticion.Groups(2).Value) * 2560, bloque, 0, 2560)
                    Escribe(bloque)
                End If
                Escribe(Text.Encoding.ASCII.GetBytes("ONLINE"))
                recibido = ""
            End If
            letra = entrada.ReadByte()
        End While
    End Sub

    Private Sub Escribe(ByVal datos() As Byte)
        salida.Write(datos, 0, datos.Length)
        salida.Flush()
    End Sub

End Module
