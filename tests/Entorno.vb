Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' La balanza la hace la prueba: un par de pseudoterminales, COM1 para el programa y BALANZA para
''' la prueba, que responde a cada "I" con Trama y guarda el resto de ordenes en Recibido.
''' </summary>
Public Class BalanzaPrueba
    Implements IDisposable

    Public ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "sb12-" & Guid.NewGuid().ToString("N"))
    ''' <summary>Lo que responde a cada "I"; Nothing no responde.</summary>
    Public Trama As Byte()
    Public Recibido As String = ""
    Private ReadOnly socat As Process
    Private ReadOnly lectura As FileStream
    Private ReadOnly escritura As FileStream

    Public Sub New()
        Directory.CreateDirectory(Carpeta)
        socat = Process.Start("socat", $"pty,link={Carpeta}/COM1,raw,echo=0 pty,link={Carpeta}/BALANZA,raw,echo=0")
        Espera(Function() File.Exists(Carpeta & "/COM1") AndAlso File.Exists(Carpeta & "/BALANZA"))
        lectura = New FileStream(Carpeta & "/BALANZA", FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        escritura = New FileStream(Carpeta & "/BALANZA", FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
        PonPeso(0, 0, 8 + 128)
        Dim hilo As New Thread(AddressOf Atiende) With {.IsBackground = True}
        hilo.Start()
    End Sub

    ''' <summary>Trama de 56 caracteres y Chr(3), como la lee frmPrincipal.tmrBalanza_Tick.</summary>
    Public Sub PonPeso(neto As Decimal, tara As Decimal, estado As Integer, Optional numSerie As String = "10000", Optional sumaBuena As Boolean = True)
        Dim texto As String = (" " & neto.ToString("0.000", CultureInfo.InvariantCulture).PadLeft(8) & " " &
            tara.ToString("0.000", CultureInfo.InvariantCulture).PadLeft(8)).PadRight(47) & numSerie & "  "
        Dim t As Byte() = Encoding.ASCII.GetBytes(texto & "00" & ChrW(3))
        t(45) = CByte(estado)
        Dim suma As Integer = If(sumaBuena, 0, 1)
        For i = 0 To 53
            suma += t(i)
        Next
        Encoding.ASCII.GetBytes((suma And 255).ToString("X2"), 0, 2, t, 54)
        Trama = t
    End Sub

    Private Sub Atiende()
        Try
            Dim b As Integer = lectura.ReadByte()
            While b >= 0
                If b = AscW("I") Then
                    Dim t As Byte() = Trama
                    If t IsNot Nothing Then
                        escritura.Write(t, 0, t.Length)
                        escritura.Flush()
                    End If
                ElseIf b <> 13 AndAlso b <> 10 Then
                    Recibido &= ChrW(b)
                End If
                b = lectura.ReadByte()
            End While
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not socat.HasExited Then socat.Kill()
        socat.WaitForExit()
    End Sub
End Class

''' <summary>
''' El programa en este proceso: frmPrincipal con su propio hilo de interfaz y la balanza de prueba
''' en SB12.My.Settings.ComPort. Al terminar se cierra el formulario y se borran los ajustes guardados.
''' </summary>
Public Class Programa
    Implements IDisposable

    Public ReadOnly Balanza As New BalanzaPrueba
    Public Form As frmPrincipal
    Private ReadOnly hilo As Thread

    Public Sub New()
        AjustesPorDefecto()
        SB12.My.Settings.ComPort = Balanza.Carpeta & "/COM1"
        Dim listo As New ManualResetEvent(False)
        hilo = New Thread(Sub()
                              Form = New frmPrincipal
                              AddHandler Form.Shown, Sub() listo.Set()
                              Application.Run(Form)
                              ' Mono no mete NotifyIcon1 en components: sin esto lo desecha el finalizador, que
                              ' espera a X para siempre al descargar el dominio y las pruebas no terminan.
                              Form.NotifyIcon1.Dispose()
                          End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        listo.WaitOne(30000)
        EsperaPeso()
    End Sub

    ''' <summary>Ejecuta accion en el hilo de la interfaz y espera a que termine.</summary>
    Public Sub EnUI(accion As Action)
        Form.Invoke(accion)
    End Sub

    ''' <summary>Espera a que el programa haya leido la trama actual de la balanza.</summary>
    Public Sub EsperaPeso()
        UDPComm.miPeso.NumSerie = Nothing
        Espera(Function() UDPComm.miPeso.NumSerie IsNot Nothing)
        UDPComm.miPeso.NumSerie = Nothing
        Espera(Function() UDPComm.miPeso.NumSerie IsNot Nothing)
    End Sub

    ''' <summary>Espera a que se abra el formulario con ese titulo y lo devuelve.</summary>
    Public Function Ventana(titulo As String) As Form
        Dim f As Form = Nothing
        Espera(Function()
                   f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Text = titulo AndAlso x.Visible)
                   Return f IsNot Nothing
               End Function)
        Return f
    End Function

    ''' <summary>Pulsa boton con la contraseña escrita en el InputBox que abre.</summary>
    Public Sub PulsaConContrasena(boton As Button, contrasena As String)
        Form.BeginInvoke(New Action(Sub() boton.PerformClick()))
        Dim caja As Form = Ventana("Password")
        EnUI(Sub()
                 caja.Controls.OfType(Of TextBox).First().Text = contrasena
                 CType(caja.AcceptButton, Button).PerformClick()
             End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Sin esperar: si el hilo de la interfaz ya acabo con una excepcion, Invoke no volveria.
        If Not Form.IsDisposed Then Form.BeginInvoke(New Action(Sub() Form.Close()))
        hilo.Join(10000)
        Balanza.Dispose()
        AjustesPorDefecto()
    End Sub

    ''' <summary>Borra los ajustes guardados por este proceso de pruebas: todos vuelven a su valor por defecto.</summary>
    Private Shared Sub AjustesPorDefecto()
        For Each f In Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "user.config", SearchOption.AllDirectories)
            If f.Contains("SB12.Tests") Then File.Delete(f)
        Next
        SB12.My.Settings.Reload()
    End Sub
End Class

Public Module Entorno
    Public Const CONTRASENA As String = "CONTRASENA_PLACEHOLDER"

    ''' <summary>Espera hasta que se cumple la condicion; falla a los 20 s.</summary>
    Public Sub Espera(condicion As Func(Of Boolean))
        Dim limite As DateTime = DateTime.Now.AddSeconds(20)
        While Not condicion()
            Assert.True(DateTime.Now < limite, "tiempo agotado")
            Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>
    ''' Ejecuta accion con esa cultura en este hilo y en los del programa (el de la interfaz fuera de
    ''' EnUI y el UDP, que no fijan la suya), y despues vuelve a la de antes.
    ''' </summary>
    Public Sub EnCultura(nombre As String, accion As Action)
        Dim antes As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = CultureInfo.GetCultureInfo(nombre)
        CultureInfo.DefaultThreadCurrentCulture = Thread.CurrentThread.CurrentCulture
        Try
            accion()
        Finally
            Thread.CurrentThread.CurrentCulture = antes
            CultureInfo.DefaultThreadCurrentCulture = Nothing
        End Try
    End Sub

    ''' <summary>Envia una orden del punto de venta por UDP y devuelve la respuesta.</summary>
    Public Function Envia(orden As String, Optional puerto As Integer = 8080, Optional msEspera As Integer = 5000) As String
        Using cliente As New UdpClient(New IPEndPoint(IPAddress.Loopback, 8085))
            cliente.Client.ReceiveTimeout = msEspera
            Dim datos As Byte() = Encoding.ASCII.GetBytes(orden)
            cliente.Send(datos, datos.Length, New IPEndPoint(IPAddress.Loopback, puerto))
            Dim remoto As IPEndPoint = Nothing
            Return Encoding.ASCII.GetString(cliente.Receive(remoto))
        End Using
    End Function
End Module
