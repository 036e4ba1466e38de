' Downloads data from a device over a serial port and saves it as text files. The user picks one
' of the ports found by probing COM1 to COM20, and Button1 opens it. Timer1 then polls the port,
' matching the words ONLINE and ACK one byte at a time. It answers each ONLINE with a request:
' BLK99 for a 20-byte name, then BLK00 to BLK12, then ALL. Each ACK is followed by that request's
' payload. The name creates a folder and an empty file, each 2560-byte block becomes 256 text
' lines appended to that file, and Timer2 is a 3-second watchdog for stalled reads.
Imports System.IO.File
Imports System.IO
Imports System.Net.Mail


Public Class Form1
    ''' <summary>
    ''' Port name taken from ComboBox1; Button1 opens this port.
    ''' </summary>
    Dim puerto_elegido As String
    ''' <summary>
    ''' True while a session holds the port. It decides whether Button1 opens or closes, and it
    ''' stops ComboBox1 from reprobing mid-session.
    ''' </summary>
    Dim puerto_abierto As Boolean
    ''' <summary>
    ''' Timer1_Tick parses incoming bytes only while this is 0. Form1_Load sets it to 1, and opening
    ''' a port sets it to 0.
    ''' </summary>
    Dim estado As Integer
    Dim letra As Byte
    Dim basura As Byte

    ''' <summary>
    ''' Position in the keyword matcher: 1 to 6 along O,N,L,I,N,E and 10 to 12 along A,C,K; 0 means
    ''' no partial match.
    ''' </summary>
    Dim instruccion As Integer
    ''' <summary>
    ''' 0 means nothing is pending, 1 means a full ONLINE was seen and a request must be sent, 2
    ''' means ACK was seen and the payload must be read.
    ''' </summary>
    Dim comando As Integer
    ''' <summary>
    ''' Holds one 10-byte record at indexes 0 to 9 for Convertidor.
    ''' </summary>
    Dim segmento(10) As Integer
    ''' <summary>
    ''' The 20 name bytes at indexes 0 to 19. The first ten name the folder, and all twenty name the
    ''' file.
    ''' </summary>
    Dim Bloke99(20) As Integer
    Dim nombre_archivo As String
    Dim nombre_carpeta As String
    Dim raiz As String
    ''' <summary>
    ''' Indexes 1 to 20 hold COM1 to COM20; index 0 is not used.
    ''' </summary>
    Dim Puertos_posibles(21) As String
    Dim Auxiliar(21) As String
    Dim contadora As Integer
    ''' <summary>
    ''' Position inside the current 10-byte record; it goes back to 0 after each record is
    ''' converted.
    ''' </summary>
    Dim parcial As UInt32
    Dim longitud As Integer
    ''' <summary>
    ''' Set only by Timer2_Tick and cleared only when a session opens. While it is True, every
    ''' receive loop exits at once.
    ''' </summary>
    Dim timeout_2 As Boolean
    ''' <summary>
    ''' When True, Timer1_Tick does not restart Timer1, so polling stays halted until the port is
    ''' closed and reopened.
    ''' </summary>
    Dim detengo As Boolean
    Dim corrupto As Boolean
    Dim dato As Integer
    Dim caracter As Char
    Dim car1 As Char
    Dim car2 As Char

    ''' <summary>
    ''' What the next request asks for: 99 the name, 0 to 12 a data block, 13 the closing ALL
    ''' exchange.
    ''' </summary>
    Dim bloke As Integer
    Dim finalizado As Boolean
    ''' <summary>
    ''' One text line per record of the current block; 256 records fill indexes 0 to 255.
    ''' </summary>
    Dim Procesado(256) As String
    Dim indice_procesado As Integer
    Dim file As FileStream
    Dim linea As Integer
    Dim Externo As Application

    ''' <summary>
    ''' Toggles the session. Closing restores the idle UI. Opening uses 9600 baud, 8N1, resets the
    ''' progress fields and polls every 200 ms. With no listed port it only reports that there is
    ''' none.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        If ComboBox1.Items.Count > 0 Then

            If puerto_abierto = True Then 'si estaba abierto cerramos el puerto
                If SerialPort1.IsOpen Then
                    SerialPort1.Close()  ' Close SerialPort1
                    Button1.Text = "ABRIR"
                    Label1.Text = "Seleccione Puerto"
                    Button1.BackColor = Color.YellowGreen
                    puerto_abierto = False
                End If
            Else

                Try

                    SerialPort1 = My.Computer.Ports.OpenSerialPort(puerto_elegido, 9600, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One)

                    Timer1.Interval = 1000

                    Timer1.Enabled = True

                Catch ex As Exception
                    Label1.Text = "Fallo al abrir el puerto serie"
                End Try

                ' If OpenSerialPort throws, SerialPort1 is not reassigned, so this test decides
                ' whether the session starts, not the Catch.
                If (SerialPort1.IsOpen() = True) Then
                    Label1.Text = "Puerto serie ACTIVADO"
                    ' These repeat the settings already passed to OpenSerialPort, and they also
                    ' switch off handshaking and RTS.
                    SerialPort1.BaudRate = 9600
                    SerialPort1.DataBits = 8
                    SerialPort1.Handshake = System.IO.Ports.Handshake.None
                    SerialPort1.Parity = System.IO.Ports.Parity.None
                    SerialPort1.RtsEnable = False
                    SerialPort1.StopBits = System.IO.Ports.StopBits.One

                    Timer1.Enabled = False

                    puerto_abierto = True 'comienza comunicacion


                    Button1.Text = "CERRAR"
                    Button1.BackColor = Color.DarkRed

                    Timer1.Interval = 200 '0.2 segundos iniciales

                    Timer1.Start()
                    ' From here on Timer1_Tick starts matching keywords.
                    estado = 0 'empezamos fichero.
                    ' Each session starts again with the name, as after load.
                    bloke = 99
                    finalizado = False
                    timeout_2 = False
                    detengo = False

                    Debug.Text = Debug.Text + "Iniciadas comunicaciones" + vbCrLf


                Else
                    Label1.Text = "Fallo al abrir el puerto serie"
                End If

            End If

        Else
            Label2.Text = "No hay puerto serie"
        End If
    End Sub

    ''' <summary>
    ''' Probing reassigns SerialPort1, so it runs only while no session holds the port.
    ''' </summary>
    Private Sub ComboBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox1.MouseClick
        If puerto_abierto = False Then 'no hay comunicacion activa

            Comprueba_puertos()

        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Under Mono, removing the selected port raises this with the item still listed but none selected.
        If ComboBox1.SelectedIndex >= 0 Then
            puerto_elegido = ComboBox1.SelectedItem.ToString
            Label2.Text = puerto_elegido
        End If

    End Sub

    ''' <summary>
    ''' Tries to open each of COM1 to COM20 in turn. A port that opens is listed once and closed at
    ''' once; a port that fails is removed. The list therefore shows the ports that were free at
    ''' probe time, including those held by other programs being left out.
    ''' </summary>
    Private Sub Comprueba_puertos()

        Dim puertos_encontrados As Integer
        Dim indice_puerto As Integer
        puertos_encontrados = 0


        For indice_puerto = 1 To 20

            Try

                SerialPort1 = My.Computer.Ports.OpenSerialPort(Puertos_posibles(indice_puerto), 9600, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One)

            Catch ex As Exception

            End Try

            ' After a failed open, this test depends on the previous SerialPort1 object not being
            ' open.
            If (SerialPort1.IsOpen = True) Then

                If Not ComboBox1.Items.Contains(Puertos_posibles(indice_puerto)) Then
                    ComboBox1.Items.Add(Puertos_posibles(indice_puerto))
                End If
                puertos_encontrados = puertos_encontrados + 1
                SerialPort1.Close()
            Else
                If ComboBox1.Items.Contains(Puertos_posibles(indice_puerto)) Then
                    ComboBox1.Items.Remove(Puertos_posibles(indice_puerto))
                End If
            End If
        Next
        If ComboBox1.Items.Count > 0 Then 'al menos uno
            ' The choice always resets to the first port found, replacing any earlier selection.
            ComboBox1.SelectedIndex = 0
            puerto_elegido = ComboBox1.SelectedItem.ToString
            Label2.Text = puerto_elegido

        Else
            Label2.Text = "No hay puerto serie"

        End If

    End Sub

    ''' <summary>
    ''' The name table must be filled before Comprueba_puertos reads it. estado is left at 1 so no
    ''' bytes are parsed until Button1 opens a port.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ComboBox1.Items.Clear()


        Puertos_posibles(1) = "COM1"
        Puertos_posibles(2) = "COM2"
        Puertos_posibles(3) = "COM3"
        Puertos_posibles(4) = "COM4"
        Puertos_posibles(5) = "COM5"
        Puertos_posibles(6) = "COM6"
        Puertos_posibles(7) = "COM7"
        Puertos_posibles(8) = "COM8"
        Puertos_posibles(9) = "COM9"
        Puertos_posibles(10) = "COM10"
        Puertos_posibles(11) = "COM11"
        Puertos_posibles(12) = "COM12"
        Puertos_posibles(13) = "COM13"
        Puertos_posibles(14) = "COM14"
        Puertos_posibles(15) = "COM15"
        Puertos_posibles(16) = "COM16"
        Puertos_posibles(17) = "COM17"
        Puertos_posibles(18) = "COM18"
        Puertos_posibles(19) = "COM19"
        Puertos_posibles(20) = "COM20"

        Comprueba_puertos()

        Button1.BackColor = Color.YellowGreen


        estado = 1
        bloke = 99
        finalizado = False

        puerto_abierto = False

        Button1.Text = "ABRIR"
        Label1.Text = "Seleccione Puerto"

        Debug.Clear()
        instruccion = 0
        comando = 0

        Debug.ScrollBars = ScrollBars.Vertical
        timeout_2 = False
        detengo = False
        indice_procesado = 0

    End Sub

    ''' <summary>
    ''' One polling step. Timer1 stops on entry so a long receive cannot be re-entered, and it
    ''' restarts at the end unless detengo is set. Each tick matches a keyword, then acts on
    ''' comando.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        If puerto_abierto = True Then 'hay puerto abierto

            ' "O" always restarts ONLINE and "A" always restarts ACK. An N, L, I, E, C or K out of
            ' order resets to 0, and any other byte leaves the state alone. For example,
            ' O,N,L,I,N,E steps 1,2,3,4,5,6 and sets comando 1. The loop stops once comando is
            ' set, so the payload after ACK stays in the buffer.
            While (SerialPort1.BytesToRead > 0 And comando = 0 And estado = 0)

                letra = SerialPort1.ReadByte

                If (letra = Asc("O")) Then 'O

                    instruccion = 1

                ElseIf (letra = Asc("N")) Then 'N

                    If instruccion = 1 Then
                        instruccion = 2
                    ElseIf instruccion = 4 Then
                        instruccion = 5
                    Else
                        instruccion = 0

                    End If


                ElseIf (letra = Asc("L")) Then 'L

                    If instruccion = 2 Then
                        instruccion = 3
                    Else
                        instruccion = 0

                    End If


                ElseIf (letra = Asc("I")) Then 'I 

                    If instruccion = 3 Then
                        instruccion = 4
                    Else
                        instruccion = 0

                    End If

                ElseIf (letra = Asc("E")) Then 'E 

                    If instruccion = 5 Then
                        instruccion = 6
                        comando = 1
                    Else
                        instruccion = 0

                    End If


                ElseIf (letra = Asc("A")) Then 'A
                    instruccion = 10


                ElseIf (letra = Asc("C")) Then 'C 
                    If instruccion = 10 Then
                        instruccion = 11
                    Else
                        instruccion = 0

                    End If


                ElseIf (letra = Asc("K")) Then 'K


                    If instruccion = 11 Then
                        instruccion = 12
                        comando = 2
                    Else
                        instruccion = 0

                    End If


                End If

            End While

            ' With no keyword completed, leftover bytes are thrown away so they cannot feed the
            ' next tick. After ACK the buffer is kept because it holds the payload.
            If comando = 0 Then
                While SerialPort1.BytesToRead > 0

                    basura = SerialPort1.ReadByte

                End While
            End If






            ' Answers ONLINE according to bloke: 7 sends "BLK07", 99 sends "BLK99" and 13 sends
            ' "ALL". Clearing comando makes later ticks wait for the ACK.
            If comando = 1 Then ' leemos tamaño bloke

                If bloke <= 12 Then

                    If bloke = 0 Then
                        SerialPort1.Write("BLK00")
                    ElseIf bloke = 1 Then
                        SerialPort1.Write("BLK01")
                    ElseIf bloke = 2 Then
                        SerialPort1.Write("BLK02")
                    ElseIf bloke = 3 Then
                        SerialPort1.Write("BLK03")
                    ElseIf bloke = 4 Then
                        SerialPort1.Write("BLK04")
                    ElseIf bloke = 5 Then
                        SerialPort1.Write("BLK05")
                    ElseIf bloke = 6 Then
                        SerialPort1.Write("BLK06")
                    ElseIf bloke = 7 Then
                        SerialPort1.Write("BLK07")
                    ElseIf bloke = 8 Then
                        SerialPort1.Write("BLK08")
                    ElseIf bloke = 9 Then
                        SerialPort1.Write("BLK09")
                    ElseIf bloke = 10 Then
                        SerialPort1.Write("BLK10")
                    ElseIf bloke = 11 Then
                        SerialPort1.Write("BLK11")
                    ElseIf bloke = 12 Then
                        SerialPort1.Write("BLK12")
                    End If


                ElseIf bloke = 99 Then
                    SerialPort1.Write("BLK99")
                Else
                    SerialPort1.Write("ALL")
                End If
                comando = 0

            End If


            If comando = 2 Then 'fase de recepcion

                If bloke <= 12 Then
                    ' Timer2 can tick only inside the DoEvents calls below, because this whole
                    ' receive runs on the UI thread.
                    Timer2.Interval = 3000

                    Timer2.Start()

                    contadora = 0
                    parcial = 0
                    indice_procesado = 0
                    ' 2560 bytes make 256 records of 10 bytes. Every tenth byte completes a
                    ' record, which Convertidor writes to Procesado(indice_procesado); byte 2560
                    ' completes record 255.
                    While contadora < 2560 And timeout_2 = False  '512*5 bytes al mes 1024 registros secuenciales 2560 bytes
                        If SerialPort1.BytesToRead > 0 Then
                            segmento(parcial) = SerialPort1.ReadByte

                            contadora = contadora + 1
                            parcial = parcial + 1

                            If parcial = 10 Then
                                Convertidor()
                                parcial = 0
                                indice_procesado = indice_procesado + 1
                            End If

                        Else
                            ' Lets Timer2 tick while no byte is waiting.
                            Application.DoEvents()
                        End If
                    End While

                    linea = 0

                    ' Appends entries 0 to 255 to the file made by Extrae_nombre. This needs the
                    ' name exchange to have come first, which bloke 99 before block 0 ensures.
                    While linea < 256

                        My.Computer.FileSystem.WriteAllText(nombre_carpeta + "\" + nombre_archivo, Procesado(linea) + vbCrLf, True)

                        linea = linea + 1
                    End While


                    ' On a timeout or a short count, both timers stop and polling halts with the
                    ' port still open, so the user must close it with Button1. On success bloke
                    ' advances; after block 12 it becomes 13, and the next ONLINE sends ALL.
                    If timeout_2 = True Or contadora < 2559 Then
                        Timer1.Stop()
                        Timer2.Stop()
                        Debug.Text = Debug.Text + "Fallo en recepcion completa del bloque" + vbCrLf
                        detengo = True
                    Else
                        Timer1.Start()
                        Timer2.Stop()
                        Debug.Text = Debug.Text + "Bloque " + CStr(bloke) + " procesado" + vbCrLf
                        detengo = False
                        comando = 0
                        instruccion = 0
                        If bloke <= 12 Then
                            bloke = bloke + 1
                        Else
                            finalizado = True
                            detengo = True
                        End If
                    End If


                ElseIf bloke = 99 Then
                    ' The name payload is read under the same 3-second watchdog.
                    Timer2.Interval = 3000

                    Timer2.Start()

                    contadora = 0

                    While contadora < 20 And timeout_2 = False
                        If SerialPort1.BytesToRead > 0 Then
                            Bloke99(contadora) = SerialPort1.ReadByte
                            contadora = contadora + 1

                        Else
                            Application.DoEvents()
                        End If
                    End While

                    If timeout_2 = True Or contadora < 19 Then
                        Timer1.Stop()
                        Timer2.Stop()
                        Debug.Text = Debug.Text + "Fallo en recepcion completa del NOMBRE" + vbCrLf
                        detengo = True
                    Else
                        Timer1.Start()
                        Timer2.Stop()
                        Debug.Text = Debug.Text + "Nombre de Archivo: "
                        Extrae_nombre()
                        detengo = False
                        comando = 0
                        instruccion = 0
                        ' The next ONLINE will request BLK00.
                        bloke = 0
                    End If


                ElseIf bloke = 13 Then
                    ' The ACK to ALL ends the session; no payload is read.
                    Debug.Text = Debug.Text + "Finalizacion con EXITO" + vbCrLf
                    finalizado = True

                End If

            End If

        End If

        If detengo = False Then
            Timer1.Start()
        End If

        ' Stops both timers, closes the port and restores the idle UI so Button1 can start a new
        ' session.
        If finalizado = True Then

            Debug.Text = Debug.Text + "FIN DEL PROGRAMA" + vbCrLf

            Timer1.Stop()
            Timer2.Stop()

            comando = 0
            instruccion = 0

            If SerialPort1.IsOpen Then
                SerialPort1.Close()  ' Close SerialPort1
                Button1.Text = "ABRIR"
                Label1.Text = "Seleccione Puerto"
                Button1.BackColor = Color.YellowGreen
                puerto_abierto = False
            End If

        End If


    End Sub
    ''' <summary>
    ''' Builds the folder as "EQUIPO-" plus the first ten name bytes, and the file as those ten,
    ''' "-", the next ten and ".txt", both relative to the current directory. For example,
    ''' "ABCDEFGHIJ" and "0123456789" give folder EQUIPO-ABCDEFGHIJ and file
    ''' ABCDEFGHIJ-0123456789.txt.
    ''' </summary>
    Private Sub Extrae_nombre()

        Dim contador As Integer
        corrupto = False

        nombre_carpeta = "EQUIPO-"

        nombre_archivo = ""

        For contador = 0 To 9
            nombre_carpeta = nombre_carpeta + Caracter_nombre(Bloke99(contador))
            nombre_archivo = nombre_archivo + Caracter_nombre(Bloke99(contador))
        Next

        nombre_archivo = nombre_archivo + "-"


        For contador = 0 To 9
            nombre_archivo = nombre_archivo + Caracter_nombre(Bloke99(contador + 10))

        Next


        nombre_archivo = nombre_archivo + ".txt"

        Debug.Text = Debug.Text + nombre_archivo + vbCrLf

        Debug.Text = Debug.Text + "Nombre de Carpeta" + nombre_carpeta + vbCrLf

        ' Does nothing if the folder already exists.
        IO.Directory.CreateDirectory(nombre_carpeta)


        ' Creating the file empties any earlier one with the same name. It is closed at once
        ' because later writes reopen it by path.
        file = IO.File.Create(nombre_carpeta + "\" + nombre_archivo)
        file.Close()


    End Sub

    ''' <summary>
    ''' Turns a byte into a character with Chr. Any character the platform forbids in file names
    ''' becomes "_", so a "/" byte cannot add a path level.
    ''' </summary>
    Private Function Caracter_nombre(ByVal valor As Integer) As Char
        Dim c As Char = Chr(valor)
        If Array.IndexOf(Path.GetInvalidFileNameChars(), c) >= 0 Then
            Return "_"c
        End If
        Return c
    End Function

    ''' <summary>
    ''' Checks one record and formats it as a line. Byte 0 must be 1 to 12, byte 1 must be 1 to 31,
    ''' byte 2 at most 24, and bytes 3 and 9 at most 60. Any failure gives 22 spaces instead. Byte 8
    ''' is never read.
    ''' </summary>
    Private Sub Convertidor()
        corrupto = False

        If segmento(9) > 60 Then
            corrupto = True
        End If

        If segmento(0) < 1 Or segmento(0) > 12 Then
            corrupto = True
        End If

        If segmento(1) < 1 Or segmento(1) > 31 Then
            corrupto = True
        End If

        If segmento(2) > 24 Then
            corrupto = True
        End If

        If segmento(3) > 60 Then
            corrupto = True
        End If


        If corrupto = True Then

            Procesado(indice_procesado) = "                      "
        Else


            ' Each two-digit field takes its tens by integer division and its units by Mod, and
            ' adding &H30 turns each into an ASCII digit; 9 becomes "0" then "9".
            dato = segmento(1) \ 10 + &H30
            caracter = Chr(dato)

            Procesado(indice_procesado) = caracter

            dato = segmento(1) Mod 10 + &H30
            caracter = Chr(dato)

            Procesado(indice_procesado) = Procesado(indice_procesado) + caracter

            Procesado(indice_procesado) = Procesado(indice_procesado) + "/"

            dato = segmento(0) \ 10 + &H30
            caracter = Chr(dato)

            Procesado(indice_procesado) = Procesado(indice_procesado) + caracter

            dato = segmento(0) Mod 10 + &H30
            caracter = Chr(dato)

            Procesado(indice_procesado) = Procesado(indice_procesado) + caracter

            Procesado(indice_procesado) = Procesado(indice_procesado) + "/"


            dato = segmento(9) \ 10 + &H30
            caracter = Chr(dato)

            Procesado(indice_procesado) = Procesado(indice_procesado) + caracter

            dato = segmento(9) Mod 10 + &H30
            caracter = Chr(dato)

            Procesado(indice_procesado) = Procesado(indice_procesado) + caracter

            Procesado(indice_procesado) = Procesado(indice_procesado) + "   "

            dato = segmento(2) \ 10 + &H30
            caracter = Chr(dato)

            Procesado(indice_procesado) = Procesado(indice_procesado) + caracter

            dato = segmento(2) Mod 10 + &H30
            caracter = Chr(dato)

            Procesado(indice_procesado) = Procesado(indice_procesado) + caracter

            Procesado(indice_procesado) = Procesado(indice_procesado) + ":"


            dato = segmento(3) \ 10 + &H30
            caracter = Chr(dato)

            Procesado(indice_procesado) = Procesado(indice_procesado) + caracter

            dato = segmento(3) Mod 10 + &H30
            caracter = Chr(dato)

            Procesado(indice_procesado) = Procesado(indice_procesado) + caracter

            Procesado(indice_procesado) = Procesado(indice_procesado) + "   "

            Dim valor As Decimal
            Dim cuenta As UInt32

            ' Bytes 4 to 7 form a little-endian 32-bit count. 256L makes the top term Long so it
            ' cannot overflow Integer, and the largest total, 4294967295, still fits UInt32. Bytes
            ' 57,48,0,0 give 57 + 12288 = 12345, so valor is 1234.5.
            cuenta = segmento(4) + 256 * segmento(5) + 65536 * segmento(6) + segmento(7) * 256L * 256 * 256

            valor = cuenta / 10

            ' Record 3,15,9,5,57,48,0,0,x,24 gives "15/03/24   09:05   1234.5" and then nine
            ' spaces. CStr uses the current culture's decimal separator.
            Procesado(indice_procesado) = Procesado(indice_procesado) & CStr(valor)

            Procesado(indice_procesado) = Procesado(indice_procesado) + "         "

        End If

    End Sub

    ''' <summary>
    ''' Watchdog for a stalled receive. It drains the port and sets timeout_2 so the receive loop
    ''' exits. It also clears the matcher so the next keyword starts fresh, then restarts Timer1.
    ''' The resumed Timer1_Tick sees the timeout and stops both timers.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Debug.Text = Debug.Text + "Abortadas comunicaciones Timer2 overflow" + vbCrLf
        While SerialPort1.BytesToRead > 0

            basura = SerialPort1.ReadByte


        End While

        timeout_2 = True

        comando = 0
        instruccion = 0

        Timer2.Stop()

        Timer1.Start()

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub FolderBrowserDialog1_HelpRequest(ByVal sender As Object, ByVal e As System.EventArgs) Handles FolderBrowserDialog1.HelpRequest

    End Sub

    Private Sub FolderBrowserDialog1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles FolderBrowserDialog1.Disposed

    End Sub


End Class
