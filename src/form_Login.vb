''' <summary>
''' Sign-in screen that the program starts with. _obtenerSaldo closes it once form_Recarga is on
''' screen.
''' </summary>
Public Class form_Login

    ' Botón Entrar
    Private Sub btnEntrar_Click(sender As Object, e As EventArgs) Handles btnEntrar.Click
        form_Recarga.Show()
        form_Recarga._obtenerSaldo(txbUsuario.Text, txbContrasena.Text)
    End Sub

End Class
