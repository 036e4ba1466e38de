Public Class TiempoTests

    <Fact>
    Public Sub Un_NOMBRE_o_un_bloque_cortados_abortan_por_Timer2_y_se_puede_abrir_de_nuevo()
        Carpeta()
        ' A device that answers "BLK99" with "ACK" and 5 bytes of the 20; some seconds later, for a
        ' second session, the whole name, then "BLK00" with "ACK" and 5 bytes of the 2560.
        Enlace("COM3", "SYSTEM:printf ONLINE; head -c 5 >/dev/null; printf ACK12345; sleep 5; printf ONLINE; head -c 5 >/dev/null; printf ACKLOGGER00010000012345ONLINE; head -c 5 >/dev/null; printf ACK12345; cat >/dev/null")
        Arranca(Sub(ventana)
                    Dim depuracion As Control = ventana.Controls("Debug")
                    Dim boton As Button = CType(ventana.Controls("Button1"), Button)
                    boton.PerformClick()
                    Assert.True(Espera(Function() depuracion.Text.Contains("Fallo en recepcion completa del NOMBRE"), 10), depuracion.Text)
                    Assert.Contains("Abortadas comunicaciones Timer2 overflow", depuracion.Text)
                    Assert.Empty(IO.Directory.GetDirectories(".", "EQUIPO-*"))

                    boton.PerformClick()
                    boton.PerformClick()
                    Assert.True(Espera(Function() depuracion.Text.Contains("Fallo en recepcion completa del bloque"), 15), depuracion.Text)
                    Assert.Contains("LOGGER0001-0000012345.txt", depuracion.Text)
                End Sub)
    End Sub

End Class
