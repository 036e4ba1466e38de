Public Class PuertoTests

    ' The device stand-in on a pty linked as puerto, with a small records file.
    Private Function Equipo_en(ByVal puerto As String, ByVal nombre As String) As Process
        ' Fields are month day hour minute tenths year; the second record has month 13 and is
        ' expected to come out as a blank line.
        IO.File.WriteAllLines("registros.txt", {"3 5 14 30 1234 21", "13 5 15 30 1300 21"})
        Return Enlace(puerto, "EXEC:mono " + Equipo + " " + nombre + " 0000012345 registros.txt")
    End Function

    <Fact>
    Public Sub El_escaneo_lista_el_puerto_presente_y_quita_el_que_se_fue()
        Carpeta()
        Dim socat As Process = Equipo_en("COM4", "EQUIPO0001")
        Arranca(Sub(ventana)
                    Dim lista As ComboBox = CType(ventana.Controls("ComboBox1"), ComboBox)
                    Assert.Equal(New Object() {"COM4"}, lista.Items.Cast(Of Object)().ToArray())
                    Assert.Equal("COM4", lista.SelectedItem)
                    Assert.Equal("COM4", ventana.Controls("Label2").Text)

                    Corta(socat)
                    ' OnMouseClick is protected, so reflection raises the click on the combo box;
                    ' with the link gone, the test expects the rescan it triggers to empty the
                    ' list.
                    GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lista, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                    Assert.Empty(lista.Items)
                    Assert.Equal("No hay puerto serie", ventana.Controls("Label2").Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub ABRIR_abre_CERRAR_cierra_y_sin_enlace_falla()
        Carpeta()
        Dim socat As Process = Equipo_en("COM3", "EQUIPO0001")
        Arranca(Sub(ventana)
                    Dim boton As Button = CType(ventana.Controls("Button1"), Button)
                    boton.PerformClick()
                    Assert.Equal("Puerto serie ACTIVADO", ventana.Controls("Label1").Text)
                    Assert.Equal("CERRAR", boton.Text)
                    Assert.Contains("Iniciadas comunicaciones", ventana.Controls("Debug").Text)

                    boton.PerformClick()
                    Assert.Equal("ABRIR", boton.Text)
                    Assert.Equal("Seleccione Puerto", ventana.Controls("Label1").Text)

                    ' With socat ended the pty is gone, so the third press must fail to open and
                    ' leave the button at ABRIR.
                    Corta(socat)
                    boton.PerformClick()
                    Assert.Equal("Fallo al abrir el puerto serie", ventana.Controls("Label1").Text)
                    Assert.Equal("ABRIR", boton.Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub La_descarga_escribe_los_13_bloques_decodificados()
        Carpeta()
        Equipo_en("COM3", "LOGGER/001")
        Arranca(Sub(ventana)
                    Dim depuracion As Control = ventana.Controls("Debug")
                    CType(ventana.Controls("Button1"), Button).PerformClick()
                    ' Espera pumps messages so the window's timers drive the download; on timeout
                    ' the debug text becomes the failure message.
                    Assert.True(Espera(Function() depuracion.Text.Contains("FIN DEL PROGRAMA"), 60), depuracion.Text)
                    Assert.Contains("Finalizacion con EXITO", depuracion.Text)
                    Assert.Equal("ABRIR", ventana.Controls("Button1").Text)
                    Assert.Equal("Seleccione Puerto", ventana.Controls("Label1").Text)

                    ' Opening again downloads again.
                    CType(ventana.Controls("Button1"), Button).PerformClick()
                    Assert.True(Espera(Function() Text.RegularExpressions.Regex.Matches(depuracion.Text, "Finalizacion con EXITO").Count = 2, 60), depuracion.Text)
                End Sub)

        ' The slash in LOGGER/001 becomes an underscore in both the folder and the file name, and
        ' the file name also carries the serial number.
        Dim lineas() As String = IO.File.ReadAllLines("EQUIPO-LOGGER_001/LOGGER_001-0000012345.txt")
        ' One line per record over 13 blocks of 256, erased records included: 3328 lines.
        Assert.Equal(13 * 256, lineas.Length)
        ' Traced: 3 5 14 30 1234 21 gives day 05, month 03, year 21, time 14:30 and 1234 tenths as
        ' 123.4.
        Assert.Equal("05/03/21   14:30   123.4", lineas(0).TrimEnd())
        Dim vacia As New String(" "c, 22)
        Assert.Equal(vacia, lineas(1))
        Assert.Equal(vacia, lineas(2))
        Assert.Equal(vacia, lineas(13 * 256 - 1))
    End Sub

End Class
