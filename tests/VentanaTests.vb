''' <summary>
''' With no serial link in a fresh folder, checks the window's title and empty port list, then that
''' pressing ABRIR changes neither the labels nor the button text.
''' </summary>
Public Class VentanaTests

    <Fact>
    Public Sub Sin_puerto_la_lista_queda_vacia_y_ABRIR_no_abre_nada()
        Carpeta()
        Arranca(Sub(ventana)
                    Assert.Equal("ZENTETRA-PC Transfer v 3.0", ventana.Text)
                    Assert.Empty(CType(ventana.Controls("ComboBox1"), ComboBox).Items)
                    Assert.Equal("No hay puerto serie", ventana.Controls("Label2").Text)

                    CType(ventana.Controls("Button1"), Button).PerformClick()
                    Assert.Equal("No hay puerto serie", ventana.Controls("Label2").Text)
                    Assert.Equal("Seleccione Puerto", ventana.Controls("Label1").Text)
                    Assert.Equal("ABRIR", ventana.Controls("Button1").Text)
                End Sub)
    End Sub

End Class
