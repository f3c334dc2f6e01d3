''' <summary>
''' Parametros de los puertos serie y UDP. frmPrincipal rellena cmbComm y vuelve a abrir los
''' puertos con lo guardado al cerrarse el dialogo.
''' </summary>
Public Class frmConfig
    Private Sub frmConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmbComm.Text = My.Settings.ComPort
        numBaud.Value = My.Settings.Baud
        numDataBits.Value = My.Settings.DataBits
        cmbParidad.SelectedItem = My.Settings.Paridad
        cmbParada.SelectedItem = My.Settings.Parada.ToString
        cmbHandShake.SelectedItem = My.Settings.HandShake
        numIntervalo.Value = My.Settings.Intervalo
        numUDPlocal.Value = My.Settings.UDPlocal
        numUDPremoto.Value = My.Settings.UDPremoto
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        My.Settings.ComPort = cmbComm.Text
        My.Settings.Baud = numBaud.Value
        My.Settings.DataBits = numDataBits.Value
        My.Settings.Paridad = cmbParidad.Text
        My.Settings.Parada = cmbParada.Text
        My.Settings.HandShake = cmbHandShake.Text
        My.Settings.Intervalo = numIntervalo.Value
        My.Settings.UDPlocal = numUDPlocal.Value
        My.Settings.UDPremoto = numUDPremoto.Value
        My.Settings.Save()
        Me.Close()
    End Sub
End Class
