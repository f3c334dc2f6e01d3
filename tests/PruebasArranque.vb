Imports System.Threading

''' <summary>El programa entero en otro proceso, como lo arranca el usuario: mono SB12.exe.</summary>
Public Class PruebasArranque

    Private Shared Function Arranca(carpeta As String) As Process
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SB12.exe")
        Return Process.Start(New ProcessStartInfo("mono", $"""{exe}""") With {.WorkingDirectory = carpeta, .UseShellExecute = False})
    End Function

    <Fact>
    Public Sub ArrancaLeeLaBalanzaYSigueLaNumeracion()
        ' Un registro ya en DSD.reg, como lo dejaria una sesion anterior.
        GestorDSD.NOMFICHERO = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\DSD.reg"
        GestorDSD.getUltimaTransaccion()
        Dim anterior As Integer = GestorDSD.registraNOPESADO(1, 1D, "X", "Anterior", New Peso).NumTransaccion
        Using balanza As New BalanzaPrueba
            balanza.PonPeso(2.5D, 0, 128)
            Dim programa As Process = Arranca(balanza.Carpeta)
            Try
                ' El programa tarda unos segundos en arrancar bajo Mono.
                Espera(Function()
                           Try
                               Return Envia("PESO", msEspera:=500) = "0002,500#0000,000#0002,500#False#False#False#False"
                           Catch ex As Net.Sockets.SocketException
                               Return False
                           End Try
                       End Function)
                Assert.Equal((anterior + 1).ToString(), Envia("REGNOPES#1#1.00#A#B").Split("#"c)(1))
            Finally
                programa.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PuertoQueNoAbreMuestraConfiguracionYTermina()
        Dim carpeta As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "sb12-" & Guid.NewGuid().ToString("N"))).FullName
        Dim programa As Process = Arranca(carpeta)
        Try
            ' Sin COM1 en la carpeta: el aviso, luego la configuracion, y el programa termina. xdotool
            ' sale con BadWindow si una ventana desaparece mientras recorre el arbol: entonces se repite.
            For Each titulo In {"SB12$", "Configuraci"}
                Espera(Function()
                           Dim ventana As Process = Process.Start(New ProcessStartInfo("xdotool", $"search --sync --onlyvisible --name ""^{titulo}"" windowfocus --sync key Return") With {.UseShellExecute = False})
                           Assert.True(ventana.WaitForExit(15000), titulo)
                           Return ventana.ExitCode = 0
                       End Function)
            Next
            Assert.True(programa.WaitForExit(10000))
        Finally
            If Not programa.HasExited Then programa.Kill()
        End Try
    End Sub
End Class
