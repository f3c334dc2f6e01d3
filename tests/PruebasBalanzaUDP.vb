Imports System.Drawing
Imports System.Globalization

''' <summary>
''' Los trabajos del programa en marcha: la balanza en el puerto serie, las ordenes UDP del punto de
''' venta y las ventanas de "Metrología y DSD".
''' </summary>
Public Class PruebasBalanzaUDP
    Implements IClassFixture(Of Programa)

    ''' <summary>
    ''' xUnit builds one Programa for the whole class, so every test shares the form, the test
    ''' scale, the event log and the DSD numbering, and several tests first bring the scale back to
    ''' a stable zero.
    ''' </summary>
    Private ReadOnly p As Programa
    ''' <summary>
    ''' Used as both ends of the event query, so UltimosEventos reads only today's events; it is
    ''' also compared with the Fecha column in the events window.
    ''' </summary>
    Private Shared ReadOnly hoy As String = Date.Today.ToString("dd/MM/yyyy")

    Public Sub New(programa As Programa)
        p = programa
    End Sub

    ''' <summary>
    ''' Programa.EsperaPeso clears NumSerie and waits for it twice, so when this returns the program
    ''' has read the frame just set and not one already in flight.
    ''' </summary>
    Private Sub Peso(neto As Decimal, tara As Decimal, estado As Integer, Optional numSerie As String = "10000", Optional sumaBuena As Boolean = True)
        p.Balanza.PonPeso(neto, tara, estado, numSerie, sumaBuena)
        p.EsperaPeso()
    End Sub

    ''' <summary>
    ''' Takes the last n events; with 5 events and n = 2 it skips 3, and with fewer than n events a
    ''' negative skip returns them all.
    ''' </summary>
    Private Function UltimosEventos(n As Integer) As List(Of Evento)
        Dim eventos As List(Of Evento) = GestorEventos.getRegistros(hoy, hoy)
        Return eventos.Skip(eventos.Count - n).ToList()
    End Function

    <Fact>
    Public Sub PesoEnPantalla()
        ' 128 + 4 is the stable and tare bits; the frame carries '.' but the labels are expected
        ' with a decimal comma.
        Peso(1.25D, 0.1D, 128 + 4)
        p.EnUI(Sub()
                   Assert.Equal("1,250", p.Form.lblNeto.Text)
                   Assert.Equal("0,100", p.Form.lblTara.Text)
                   Assert.Equal("10000", p.Form.lblNumSerie.Text)
                   Assert.True(p.Form.lblEstable.Visible)
               End Sub)
        ' Con punto decimal en la cultura la trama se lee igual.
        EnCultura("en-US", Sub()
                               Peso(1.25D, 0.1D, 128 + 4)
                               ' The frame text is built with InvariantCulture, so it still reads
                               ' as 1.25 and 0.1 when the culture's decimal mark is '.'.
                               Assert.Equal({1.25D, 0.1D}, {UDPComm.miPeso.Neto, UDPComm.miPeso.Tara})
                           End Sub)
    End Sub

    <Fact>
    Public Sub TramaComprobadaEIndicadores()
        ' Suma de control erronea: estado de error y peso a cero para el punto de venta.
        Peso(1.25D, 0.1D, 128, sumaBuena:=False)
        ' sumaBuena False starts the sum at 1, so the two hex digits at 54-55 are off by one and
        ' the frame is rejected.
        p.EnUI(Sub() Assert.Equal("-----", p.Form.lblNeto.Text))
        Assert.Equal("0000,000#0000,000#0000,000#False#False#False#False", Envia("PESO"))
        ' Precio fijo, peso minimo, tara y estable; sin cero.
        Peso(0.05D, 0.1D, 1 + 2 + 4 + 128)
        p.EnUI(Sub()
                   Assert.Equal("0,050", p.Form.lblNeto.Text)
                   ' The array follows the status bits 1, 2, 4, 128 and 8 in that order; 8 (zero)
                   ' is absent from this frame.
                   Assert.Equal({True, True, True, True, False},
                                {p.Form.lblIndPfijo.Visible, p.Form.lblIndPmin.Visible, p.Form.lblIndTara.Visible, p.Form.lblEstable.Visible, p.Form.lblIndCero.Visible})
               End Sub)
        ' Solo cero.
        Peso(0, 0, 8)
        p.EnUI(Sub() Assert.Equal({False, False, False, False, True},
                                   {p.Form.lblIndPfijo.Visible, p.Form.lblIndPmin.Visible, p.Form.lblIndTara.Visible, p.Form.lblEstable.Visible, p.Form.lblIndCero.Visible}))
        ' Sin respuesta de la balanza: el tiempo de espera del puerto da el estado de error.
        p.Balanza.Trama = Nothing
        ' With Trama Nothing the test scale sends nothing back, so only the port's read timeout
        ' can produce ERROR.
        Espera(Function() UDPComm.miPeso.NumSerie = "ERROR")
        p.EnUI(Sub() Assert.Equal("ERROR", p.Form.lblNumSerie.Text))
        ' 136 is 128 + 8, a stable zero, which returns the program to normal readings before the
        ' next step.
        Peso(0, 0, 136)
        ' Una trama corta da el estado de error y el sondeo sigue.
        p.Balanza.Trama = System.Text.Encoding.ASCII.GetBytes(" 0001.250" & ChrW(3))
        ' The frame is 10 bytes instead of 57.
        Espera(Function() UDPComm.miPeso.NumSerie = "ERROR")
        Peso(0, 0, 136)
    End Sub

    <Fact>
    Public Sub NumeroDeSerieDistintoRechazaOrdenes()
        ' Finally restores a good serial number and clears errNumSerie directly, so the tests that
        ' share the program do not keep getting ER#05.
        Try
            Peso(1, 0, 128, "99999")
            p.EnUI(Sub() Assert.Equal(Color.Red, p.Form.lblNumSerie.ForeColor))
            Assert.Equal("ER#05", Envia("PESO"))
            Assert.Equal("ER#05", Envia("CERO"))
        Finally
            Peso(0, 0, 136)
            UDPComm.miPeso.errNumSerie = False
        End Try
    End Sub

    <Fact>
    Public Sub OrdenPeso()
        Peso(1.25D, 0.1D, 128 + 4)
        ' The fields are gross, tare, net and four flags: 1.25 net plus 0.1 tare gives gross
        ' 0001,350, each padded to four integer digits with a comma.
        Assert.Equal("0001,350#0000,100#0001,250#False#True#False#False", Envia("PESO"))
    End Sub

    <Fact>
    Public Sub OrdenesCeroYTara()
        ' Atiende keeps every byte except "I", CR and LF, so "CT" means CERO and TARA reached the
        ' scale in that order.
        p.Balanza.Recibido = ""
        Assert.Equal("OK", Envia("CERO"))
        Assert.Equal("OK", Envia("TARA"))
        Espera(Function() p.Balanza.Recibido = "CT")
        Dim eventos As List(Of Evento) = UltimosEventos(2)
        Assert.Equal({"COMANDO", "COMANDO"}, eventos.Select(Function(e) e.Tipo))
        ' 8085 is the fixed local port Envia binds, so the source shown in the log is predictable.
        Assert.Equal({"CERO desde 127.0.0.1:8085", "TARA desde 127.0.0.1:8085"}, eventos.Select(Function(e) e.Texto))
    End Sub

    <Fact>
    Public Sub OrdenNoPesado()
        Peso(0.5D, 0, 128)
        Dim respuesta As String = Envia("REGNOPES#2#1.50#SKU1#Pan")
        Dim campos As String() = respuesta.Split("#"c)
        ' Compares field 0 and the fields from index 4 onward: quantity 2 times price 1,50 gives
        ' the amount 3,00; field 1 is the transaction number used below.
        Assert.Equal({"NOPESADO", "0", "0", "2", "1,50", "3,00", "SKU1", "Pan", "10000"}, campos.Take(1).Concat(campos.Skip(4)))
        ' The stored line is encrypted, so neither the description nor the record type appear in
        ' it as text.
        Dim ultima As String = File.ReadLines(GestorDSD.NOMFICHERO).Last()
        Assert.DoesNotContain("Pan", ultima)
        Assert.DoesNotContain("NOPESADO", ultima)
        ' Reading the record back by its number must give exactly the text of the UDP reply.
        Assert.Equal(respuesta, GestorDSD.getRegistro(CInt(campos(1))).ToString())
        ' Con punto decimal en la cultura el precio se lee igual.
        EnCultura("en-US", Sub() Assert.Equal("3.00", Envia("REGNOPES#2#1.50#SKU1#Pan").Split("#"c)(8)))
        ' The price and amount labels are checked only after two more readings from the scale.
        p.EsperaPeso()
        p.EnUI(Sub()
                   Assert.Equal(FormatCurrency(1.5D), p.Form.lblPrecio.Text)
                   Assert.Equal(FormatCurrency(3D), p.Form.lblImporte.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub OrdenPesado()
        ' Earlier tests may leave a sale behind, and a weighed sale needs the weight to pass
        ' through zero first (see PesadoRechazado), so a stable zero comes before the load.
        Peso(0, 0, 136)
        Peso(1.25D, 0.1D, 128 + 4)
        Dim campos As String() = Envia("REGPESADO#2.00#P1#Queso").Split("#"c)
        ' The amount is net times price: 1.250 × 2.00 = 2,50000, with five decimals.
        Assert.Equal({"PESADO", "1,250", "0,100", "0", "2,00", "2,50000", "P1", "Queso", "10000"}, campos.Take(1).Concat(campos.Skip(4)))
        Assert.Equal("Queso", GestorDSD.getRegistro(CInt(campos(1))).PLUDescripcion)
    End Sub

    <Fact>
    Public Sub PesadoRechazado()
        Peso(0, 0, 136)
        Peso(0.05D, 0, 2 + 128)
        ' Status 2 + 128 is stable but under the minimum weight.
        Assert.Equal("ER#06", Envia("REGPESADO#2.00#P1#Queso"))
        Peso(1, 0, 0)
        ' Status 0 is not stable.
        Assert.Equal("ER#04", Envia("REGPESADO#2.00#P1#Queso"))
        ' Tras una venta hace falta pasar por cero.
        Envia("REGNOPES#1#1.00#A#B")
        Peso(1, 0, 128)
        ' The sale just registered leaves the stable 1 kg without a pass through zero.
        Assert.Equal("ER#03", Envia("REGPESADO#2.00#P1#Queso"))
    End Sub

    <Fact>
    Public Sub OrdenDesacumula()
        Dim campos As String() = Envia("DESACUMULA#17").Split("#"c)
        Assert.Equal({"DESACUMULACION", "0", "0", "0", "0", "0", "ANULACION", "17"}, campos.Take(1).Concat(campos.Skip(4).Take(7)))
        ' Two consecutive DESACUMULA orders get transaction numbers one apart.
        Assert.Equal(campos(1), (CInt(Envia("DESACUMULA#18").Split("#"c)(1)) - 1).ToString())
    End Sub

    <Fact>
    Public Sub OrdenesErroneas()
        ' An unknown order gives ER#02 and a REGNOPES with bad fields ER#01; both are logged, the
        ' last as FALLO.
        Assert.Equal("ER#02", Envia("NADA"))
        Assert.Equal("ER#01", Envia("REGNOPES#x"))
        Assert.Equal({"ERROR COMANDO UDP 02", "ERROR COMANDO UDP 01"}, UltimosEventos(2).Select(Function(e) e.Texto))
        Assert.Equal("FALLO", UltimosEventos(1)(0).Tipo)
    End Sub

    <Fact>
    Public Sub OrdenTiquet()
        Peso(0.5D, 0, 128)
        Dim a As String = Envia("REGNOPES#2#1.50#A1#Pan").Split("#"c)(1)
        ' The two lines add up to 2 × 1.50 + 1 × 0.75 = 3,75, which the PDF must show as TOTAL
        ' EUROS.
        Dim b As String = Envia("REGNOPES#1#0.75#A2#Sal").Split("#"c)(1)
        ' cups-pdf crea la carpeta con su primer PDF, que llega despues de la respuesta.
        Dim carpeta As String = Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")).FullName
        ' One second back so a PDF whose write time falls in the same second as the request still
        ' counts.
        Dim antes As DateTime = DateTime.Now.AddSeconds(-1)
        ' {A} and {B} take the two transaction numbers; line feeds are dropped and each '|'
        ' becomes CR LF, so the breaks in the sent XML are only the ones the template marks.
        Dim xml As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "tiquet.xml")).Replace("{A}", a).Replace("{B}", b).Replace(vbLf, "").Replace("|", vbCrLf)
        Assert.Equal("OK", Envia("TIQUET#" & xml))
        Dim pdf As FileInfo = Nothing
        Espera(Function()
                   ' Length > 0 skips a PDF that exists but is still empty; the sleep after the
                   ' wait gives the writer time to finish before pdftotext reads it.
                   pdf = New DirectoryInfo(carpeta).GetFiles("*.pdf").Where(Function(f) f.LastWriteTime > antes AndAlso f.Length > 0).FirstOrDefault()
                   Return pdf IsNot Nothing
               End Function)
        Threading.Thread.Sleep(500)
        Dim texto As String = Process.Start(New ProcessStartInfo("pdftotext", $"-layout ""{pdf.FullName}"" -") With {.RedirectStandardOutput = True, .UseShellExecute = False}).StandardOutput.ReadToEnd()
        ' TOTAL EUROS suma los importes de las lineas del registro, no el TOTAL del XML.
        Assert.Contains("TOTAL EUROS:   3,75", texto)
        ' Impuesto calculado: 10,00 al 21 %.
        Assert.Contains("2,10", texto)
    End Sub

    <Fact>
    Public Sub MetrologiaYRegistros()
        ' Contraseña erronea: no se abre nada.
        p.PulsaConContrasena(p.Form.btnUtil, "otra")
        ' Gives a window opened by mistake time to appear before its absence is checked.
        Threading.Thread.Sleep(1000)
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) f.Text = "Metrología y DSD")

        ' A fresh transaction whose number is searched for below in the Registro window.
        Dim numero As String = Envia("REGNOPES#3#1.00#L1#Leche").Split("#"c)(1)
        p.Balanza.Recibido = ""
        p.PulsaConContrasena(p.Form.btnUtil, CONTRASENA)
        Dim opciones As frmOpciones = p.Ventana("Metrología y DSD")
        Try
            p.EnUI(Sub()
                       opciones.btnCero.PerformClick()
                       opciones.btnTara.PerformClick()
                   End Sub)
            ' The two buttons send C and T to the scale like the UDP orders, but are logged as
            ' coming from the instrument.
            Espera(Function() p.Balanza.Recibido = "CT")
            Assert.Equal({"CERO del instrumento", "TARA del instrumento"}, UltimosEventos(2).Select(Function(e) e.Texto))

            p.EnUI(Sub() opciones.btnTransacciones.PerformClick())
            Dim registro As frmRegistro = p.Ventana("Registro")
            p.EnUI(Sub()
                       ' Same number in Desde and Hasta, so row 0 is that transaction; its amount
                       ' is 3 × 1.00.
                       registro.txtDesde.Text = numero
                       registro.txtHasta.Text = numero
                       registro.btnBuscar.PerformClick()
                       Assert.Equal("Leche", registro.gridRegistros.Rows(0).Cells("PLUDescripcion").Value)
                       Assert.Equal(3D, CDec(registro.gridRegistros.Rows(0).Cells("importe").Value))
                       registro.Close()
                   End Sub)

            p.EnUI(Sub() opciones.btnEventos.PerformClick())
            Dim eventos As frmEventos = p.Ventana("Registro de Eventos")
            p.EnUI(Sub()
                       ' Las fechas de los selectores no dependen del separador de la cultura.
                       EnCultura("de-DE", Sub() eventos.btnBuscar.PerformClick())
                       ' The search itself logs an INFO event, so the last row must be that query
                       ' dated today.
                       Dim ultima As DataGridViewRow = eventos.gridRegistros.Rows(eventos.gridRegistros.Rows.Count - 1)
                       Assert.Equal({hoy, "INFO", "Consulta del registro de eventos"},
                                    {ultima.Cells("Fecha").Value, ultima.Cells("Tipo").Value, ultima.Cells("Texto").Value})
                       eventos.Close()
                   End Sub)
        Finally
            ' Closing the options window in Finally keeps it from staying open on the shared form
            ' for later tests.
            p.EnUI(Sub() opciones.Close())
        End Try
    End Sub
End Class
