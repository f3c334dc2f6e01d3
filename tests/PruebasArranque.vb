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

    ''' <summary>
    ''' Espera la ventana visible con ese titulo, le da el foco y hace los pasos (type, key o click
    ''' de xdotool). La busqueda se repite si xdotool sale con error: sale con BadWindow si una ventana
    ''' desaparece mientras recorre el arbol.
    ''' </summary>
    Private Shared Sub EnVentana(titulo As String, Optional pasos As String = Nothing)
        Espera(Function()
                   Dim xdotool As Process = Process.Start(New ProcessStartInfo("xdotool", $"search --sync --onlyvisible --name ""{titulo}"" windowfocus --sync") With {.UseShellExecute = False})
                   Assert.True(xdotool.WaitForExit(15000), titulo)
                   Return xdotool.ExitCode = 0
               End Function)
        If pasos IsNot Nothing Then Process.Start(New ProcessStartInfo("xdotool", pasos) With {.UseShellExecute = False}).WaitForExit()
    End Sub

    <Fact>
    Public Sub PuertoQueNoAbreMuestraConfiguracionYTermina()
        Dim carpeta As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "sb12-" & Guid.NewGuid().ToString("N"))).FullName
        Dim programa As Process = Arranca(carpeta)
        Try
            ' Sin COM1 en la carpeta: el aviso, luego la configuracion, y el programa termina.
            For Each titulo In {"^SB12$", "^Configuraci"}
                EnVentana(titulo, "key Return")
            Next
            Assert.True(programa.WaitForExit(10000))
        Finally
            If Not programa.HasExited Then programa.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ConfiguracionConPuertoQueNoAbreAvisaYTermina()
        Using balanza As New BalanzaPrueba
            Dim programa As Process = Arranca(balanza.Carpeta)
            Try
                ' btnConfig (44x30 en 1142,65 con el formulario en 0,0 en esta pantalla) y la contraseña. El
                ' clic se repite hasta que sale la contraseña: el primero puede llegar antes de que el
                ' formulario lo atienda. Se guarda cuando COM1 ya no esta: el aviso, otra vez la
                ' configuracion, y el programa termina.
                Espera(Function()
                           EnVentana("^SB12 v", "mousemove --sync 1164 80 click 1")
                           Thread.Sleep(1000)
                           Dim busca As Process = Process.Start(New ProcessStartInfo("xdotool", "search --onlyvisible --name ^Password$") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                           busca.WaitForExit()
                           Return busca.ExitCode = 0
                       End Function)
                EnVentana("^Password$", $"type {CONTRASENA}")
                EnVentana("^Password$", "key Return")
                EnVentana("^Configuraci")
                File.Delete(balanza.Carpeta & "/COM1")
                For Each titulo In {"^Configuraci", "^SB12$", "^Configuraci"}
                    EnVentana(titulo, "key Return")
                Next
                Assert.True(programa.WaitForExit(10000))
            Finally
                If Not programa.HasExited Then programa.Kill()
            End Try
        End Using
    End Sub
End Class
