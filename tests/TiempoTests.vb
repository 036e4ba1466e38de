Public Class TiempoTests

    <Fact>
    Public Sub Un_NOMBRE_cortado_aborta_por_Timer2_sin_crear_carpeta()
        Carpeta()
        ' A device that answers "BLK99" with "ACK" and 5 bytes of the 20.
        Enlace("COM3", "SYSTEM:printf ONLINE; head -c 5 >/dev/null; printf ACK12345; cat >/dev/null")
        Arranca(Sub(ventana)
                    Dim depuracion As Control = ventana.Controls("Debug")
                    CType(ventana.Controls("Button1"), Button).PerformClick()
                    Assert.True(Espera(Function() depuracion.Text.Contains("Fallo en recepcion completa del NOMBRE"), 10), depuracion.Text)
                    Assert.Contains("Abortadas comunicaciones Timer2 overflow", depuracion.Text)
                End Sub)
        Assert.Empty(IO.Directory.GetDirectories(".", "EQUIPO-*"))
    End Sub

End Class
