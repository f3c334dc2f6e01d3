Imports System.Net.Sockets

''' <summary>Configuracion de los puertos, minimizar a la bandeja y cierre: cada una con su programa.</summary>
Public Class PruebasPuertos

    <Fact>
    Public Sub ConfiguracionGuardaYReabrePuertos()
        Using p As New Programa
            p.PulsaConContrasena(p.Form.btnConfig, CONTRASENA)
            Dim config As frmConfig = p.Ventana("Configuración")
            p.EnUI(Sub()
                       Assert.Equal(RS232.getPortNames(), config.cmbComm.Items.Cast(Of String))
                       Assert.Equal(p.Balanza.Carpeta & "/COM1", config.cmbComm.Text)
                       Assert.Equal(500D, config.numIntervalo.Value)
                       config.numIntervalo.Value = 300
                       config.numUDPlocal.Value = 8090
                       config.btnGuardar.PerformClick()
                   End Sub)
            Espera(Function() p.Form.tmrBalanza.Interval = 300)
            p.Balanza.PonPeso(2, 0, 128)
            p.EsperaPeso()
            Assert.Equal("0002,000#0000,000#0002,000#False#False#False#False", Envia("PESO", 8090))
            SB12.My.Settings.Reload()
            Assert.Equal({"8090", "300", "10000"}, {SB12.My.Settings.UDPlocal.ToString(), SB12.My.Settings.Intervalo.ToString(), SB12.My.Settings.NumSerie})
        End Using
    End Sub

    <Fact>
    Public Sub BalanzaDesconectadaDaErrorYElSondeoSigue()
        Using p As New Programa
            ' Sin el otro extremo del pseudoterminal, como con el cable suelto: la lectura llega vacia y la
            ' escritura de "I" agota su tiempo. Cada vuelta es un tick entero.
            Process.Start("pkill", $"-f {p.Balanza.Carpeta}/COM1").WaitForExit()
            For vuelta = 1 To 3
                UDPComm.miPeso.NumSerie = Nothing
                Espera(Function() UDPComm.miPeso.NumSerie = "ERROR")
            Next
        End Using
    End Sub

    <Fact>
    Public Sub BandejaYCierre()
        Using p As New Programa
            p.EnUI(Sub() p.Form.WindowState = FormWindowState.Minimized)
            ' frmPrincipal_Resize oculta el formulario y despues muestra el icono: se esperan los dos.
            Espera(Function() Not p.Form.Visible AndAlso p.Form.NotifyIcon1.Visible)
            p.EnUI(Sub() p.Form.Close())
            Assert.False(RS232.isOpen())
            Using libre As New UdpClient(8080)
            End Using
        End Using
    End Sub
End Class
