''' <summary>
''' Lists in gridRegistros the DSD records numbered from the Desde box to the Hasta box.
''' </summary>
Public Class frmRegistro

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Dim lregistros As List(Of RegistroDSD)

        lregistros = GestorDSD.getRegistros(CInt(txtDesde.Text), CInt(txtHasta.Text))
        gridRegistros.DataSource = lregistros
    End Sub
End Class
