Public Class frmEventos
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        ' Dates are sent as dd/MM/yyyy with the invariant '/' separator, without time of day.
        Dim registros As List(Of Evento) = GestorEventos.getRegistros(dtpDesde.Value.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), dtpHasta.Value.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
        Me.gridRegistros.DataSource = registros
    End Sub
End Class
