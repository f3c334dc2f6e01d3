''' <summary>
''' Each view opening is logged as INFO before the form is shown.
''' </summary>
Public Class frmOpciones
    Private Sub btnTransacciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransacciones.Click
        GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.INFO, "Consulta de transacciones")
        frmRegistro.Show()
    End Sub
    Private Sub btnEventos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEventos.Click
        GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.INFO, "Consulta del registro de eventos")
        frmEventos.Show()
    End Sub

    Private Sub btnCero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCero.Click
        ' Without an open port the click does nothing: no command is sent and no event is logged.
        If (Not RS232.isOpen()) Then
            ' No se han iniciado la comunicación en el Sistema de Control de Tolvas
            Return
        End If
        RS232.Write("C")
        ' Logged only after Write returns, so a failed write leaves no COMANDO entry.
        GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.COMANDO, "CERO del instrumento")
    End Sub

    Private Sub btnTara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTara.Click
        If (Not RS232.isOpen()) Then
            ' No se han iniciado la comunicación en el Sistema de Control de Tolvas
            Return
        End If
        RS232.Write("T")
        GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.COMANDO, "TARA del instrumento")
    End Sub
End Class
