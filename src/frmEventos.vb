Public Class frmEventos
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        ' Dates are sent as the pickers' short-format text, without time of day.
        Dim registros As List(Of Evento) = GestorEventos.getRegistros(dtpDesde.Text, dtpHasta.Text)
        Me.gridRegistros.DataSource = registros
    End Sub
End Class
