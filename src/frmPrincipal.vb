''' <summary>
''' Polls a weighing scale over a serial port on a timer, validates and parses each reply frame, and
''' shows tare, net, status flags and serial number while storing them in the shared UDPComm.miPeso
''' record. On load it applies the display colours, sets the record file paths, checks for an
''' unfinished transaction, then opens UDP first and the serial port second before starting the
''' timer. Each tick reads the last frame, updates or clears the display, and sends the next
''' request. The configuration button stops the timer and both ports, shows the settings dialog and
''' reopens everything in the same order as at load; closing the form stops both ports.
''' </summary>
Public Class frmPrincipal
    ''' <summary>
    ''' Last frame taken from RS232; between ticks it holds the comma-converted copy of the last
    ''' valid frame.
    ''' </summary>
    Dim mensaje As String
    ''' <summary>
    ''' Character code of the status byte at position 45, tested bit by bit for the indicators.
    ''' </summary>
    Dim status As Byte

    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        ' Reverses the minimise-to-tray in frmPrincipal_Resize: the form comes back and the tray
        ' icon is hidden again.
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        NotifyIcon1.Visible = False
    End Sub

    'cerrar los puertos
    Private Sub frmPrincipal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Both ports are released on every close, whether or not the timer is running.
        RS232.stopRS232Comm()
        UDPComm.stopUDPComm()
    End Sub

    Private Sub frmPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "SB12 v." + Application.ProductVersion
        panelDisplay.BackColor = My.Settings.ColorFondo
        panelDisplay.ForeColor = My.Settings.ColorDisplay
        lblIndCero.ForeColor = My.Settings.ColorEspecial
        lblIndTara.ForeColor = My.Settings.ColorEspecial
        lblEstable.ForeColor = My.Settings.ColorFuente
        lblIndPfijo.ForeColor = My.Settings.ColorFuente
        lblIndPmin.ForeColor = My.Settings.ColorFuente
        lblns.ForeColor = My.Settings.ColorFuente
        lblNumSerie.ForeColor = My.Settings.ColorFuente

        ' Capacity and scale interval come from the settings, not from the scale.
        lblMetro.Text = "Max=" + My.Settings.Capacidad.ToString + "kg  e=" + My.Settings.Escalon.ToString + "g"

        ' Both record files sit in the machine-wide application data folder, so every user of the
        ' machine shares them.
        GestorDSD.NOMFICHERO = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\DSD.reg"
        GestorEventos.NOMFICHERO = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\events.reg"

        'comprueba que no hay una transaccion sin finalizar
        GestorDSD.getUltimaTransaccion()

        ' If the port fails, the settings dialog is shown and End then terminates the program, so
        ' new settings only take effect on the next start.
        Try
            UDPComm.startUDPComm(My.Settings.UDPlocal, My.Settings.UDPremoto)
        Catch ex As Exception
            MsgBox("No se puede abrir el puerto de red, configure correctamente el programa")

            frmConfig.ShowDialog()

            End
        End Try

        Try
            ' The ETX control character and the poll interval plus 500 are passed along with the
            ' saved port settings.
            RS232.startRS232Comm(My.Settings.ComPort, My.Settings.Baud, My.Settings.DataBits, My.Settings.Paridad, My.Settings.Parada, My.Settings.HandShake, Chr(3), My.Settings.Intervalo + 500)
        Catch ex As Exception
            MsgBox("No se puede abrir el puerto serie, configure correctamente el programa")

            frmConfig.ShowDialog()

            End
        End Try

        ' With an interval of zero or less the timer stays off and the scale is never polled.
        tmrBalanza.Interval = My.Settings.Intervalo
        If tmrBalanza.Interval > 0 Then
            tmrBalanza.Enabled = True
        End If
    End Sub

    'minimise to tray

    Private Sub frmPrincipal_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' A minimised window is hidden and only the tray icon remains, until the double-click
        ' handler restores it.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Visible = False
            Me.NotifyIcon1.Visible = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' Clears the shared record and the display to a known error state; the price and amount labels
    ''' keep their last text.
    ''' </summary>
    Private Sub ponErrorPeso()
        UDPComm.miPeso.Tara = 0
        UDPComm.miPeso.Neto = 0
        UDPComm.miPeso.Bruto = 0
        UDPComm.miPeso.IndCero = False
        UDPComm.miPeso.IndPFijo = False
        UDPComm.miPeso.IndPMin = False
        UDPComm.miPeso.IndTara = False
        UDPComm.miPeso.Estable = False
        UDPComm.miPeso.NumSerie = "ERROR"

        lblTara.Text = "-----"
        lblNeto.Text = "-----"

        lblIndCero.Visible = False
        lblIndPfijo.Visible = False
        lblIndPmin.Visible = False
        lblIndTara.Visible = False
        lblEstable.Visible = False

        lblNumSerie.Text = "ERROR"
    End Sub

    Private Sub tmrBalanza_Tick(sender As Object, e As EventArgs) Handles tmrBalanza.Tick
        ' The timer is off while a frame is processed, so ticks never overlap and the next wait
        ' starts only after this one ends.
        tmrBalanza.Enabled = False

        ' When no frame has arrived, the display is left unchanged and only the request below is
        ' sent.
        mensaje = RS232.getLastMessage

        If Not mensaje Is Nothing Then

            ' An "ERROR" reply or a frame shorter than 56 characters clears the display.
            If Not (mensaje = "ERROR") AndAlso mensaje.Length >= 56 Then

                ' The frame must be at least 56 characters, with the two-character checksum at
                ' positions 54 and 55; a shorter one shows the error state.
                UDPComm.miPeso.Checksum = mensaje.Substring(54, 2)

                Dim checksum = 0

                ' Sums every character except the last two; for a 56-character frame that is
                ' positions 0 to 53, leaving out the checksum.
                For i = 0 To mensaje.Length - 3
                    checksum += Asc(mensaje.Substring(i, 1))
                Next

                ' Only the last two hex digits are compared, in upper case: a sum of 6719 gives
                ' "1A3F", which matches the checksum "3F".
                If Not Hex(checksum).EndsWith(UDPComm.miPeso.Checksum) Then
                    ponErrorPeso()
                Else

                    ' The decimal point is swapped only after the checksum has been verified,
                    ' because the sum is taken over the raw frame. The weights below are then parsed
                    ' with the comma-decimal es-ES culture, whatever the machine's culture.
                    mensaje = mensaje.Replace(".", ",")
                    ' Position 45 is read from the converted frame; only the decimal points were
                    ' changed, so this position is unaffected.
                    status = Asc(mensaje.Substring(45, 1))

                    ' Net is characters 1 to 8 and tare 10 to 17; with net "0001,250" and tare
                    ' "0000,500", gross becomes 1.750.
                    UDPComm.miPeso.Tara = Decimal.Parse(mensaje.Substring(10, 8), CultureInfo.GetCultureInfo("es-ES"))
                    UDPComm.miPeso.Neto = Decimal.Parse(mensaje.Substring(1, 8), CultureInfo.GetCultureInfo("es-ES"))
                    UDPComm.miPeso.Bruto = UDPComm.miPeso.Neto + UDPComm.miPeso.Tara

                    ' Each indicator is one bit: a status of 137 (128+8+1) sets Estable, IndCero
                    ' and IndPFijo and clears the others.
                    UDPComm.miPeso.IndPFijo = ((status And 1) <> 0)
                    UDPComm.miPeso.IndPMin = ((status And 2) <> 0)
                    UDPComm.miPeso.IndTara = ((status And 4) <> 0)
                    UDPComm.miPeso.IndCero = ((status And 8) <> 0)
                    UDPComm.miPeso.Estable = ((status And 128) <> 0)

                    ' A zero reading resets price and amount and sets comandoPosible; other
                    ' readings leave all three as they were.
                    If UDPComm.miPeso.IndCero = True Then
                        UDPComm.miPeso.comandoPosible = True
                        UDPComm.miPeso.precio = 0
                        UDPComm.miPeso.importe = 0

                    End If

                    UDPComm.miPeso.NumSerie = mensaje.Substring(47, 5)
                    ' On a mismatch the label turns red and errNumSerie is set; nothing in this
                    ' form resets either afterwards.
                    If UDPComm.miPeso.NumSerie <> My.Settings.NumSerie Then
                        lblNumSerie.ForeColor = Color.Red
                        UDPComm.miPeso.errNumSerie = True
                    End If


                    lblTara.Text = UDPComm.miPeso.Tara.ToString
                    lblNeto.Text = UDPComm.miPeso.Neto.ToString

                    lblEstable.Visible = UDPComm.miPeso.Estable

                    lblIndCero.Visible = UDPComm.miPeso.IndCero
                    lblIndPfijo.Visible = UDPComm.miPeso.IndPFijo
                    lblIndPmin.Visible = UDPComm.miPeso.IndPMin
                    lblIndTara.Visible = UDPComm.miPeso.IndTara

                    lblNumSerie.Text = UDPComm.miPeso.NumSerie

                    ' FormatCurrency uses the machine's culture, unlike the fixed es-ES parsing
                    ' above.
                    lblPrecio.Text = FormatCurrency(UDPComm.miPeso.precio)
                    lblImporte.Text = FormatCurrency(UDPComm.miPeso.importe)
                End If
            Else
                ponErrorPeso()
            End If
        End If

        ' The request is sent on every tick, even after an error or when no frame arrived, so
        ' polling never stops; for the same reason a write that fails, as with the cable unplugged,
        ' is ignored.
        Try
            RS232.Write("I" + vbCrLf)
        Catch ex As Exception
        End Try

        ' Polling resumes even after an error or an empty read.
        tmrBalanza.Enabled = True


    End Sub

    Private Sub btnUtil_Click(sender As Object, e As EventArgs) Handles btnUtil.Click
        Dim txt As String = InputBox("Introduzca contraseña para acceder a los parametros metrológicos y registros:", "Password")

        ' The event is logged and the options opened only on an exact match; any other entry, or
        ' Cancel, does nothing.
        If (txt = "CONTRASENA_PLACEHOLDER") Then
            GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.INFO, "Acceso a parametros metrologicos")
            frmOpciones.ShowDialog()
        Else
        End If
    End Sub

    Private Sub btnConfig_Click(sender As Object, e As EventArgs) Handles btnConfig.Click
        Dim txt As String = InputBox("Introduzca contraseña para acceder a los parametros metrológicos y registros:", "Password")

        If (txt <> "CONTRASENA_PLACEHOLDER") Then
            Return
        End If

        ' The timer is stopped first so that no tick writes to a port being closed; failures while
        ' closing are ignored.
        tmrBalanza.Enabled = False

        Try
            RS232.stopRS232Comm()
        Catch ex As Exception

        End Try

        Try
            UDPComm.stopUDPComm()
        Catch ex As Exception

        End Try

        GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.INFO, "Acceso a configuracion")

        ' The port list is rebuilt on each visit from what RS232 reports at that moment.
        frmConfig.cmbComm.Items.Clear()
        For Each Str As String In RS232.getPortNames
            frmConfig.cmbComm.Items.Add(Str)
        Next

        frmConfig.ShowDialog()

        ' A port that cannot open with the saved settings is handled as at start.
        Try
            UDPComm.startUDPComm(My.Settings.UDPlocal, My.Settings.UDPremoto)
        Catch ex As Exception
            MsgBox("No se puede abrir el puerto de red, configure correctamente el programa")
            frmConfig.ShowDialog()
            End
        End Try
        Try
            RS232.startRS232Comm(My.Settings.ComPort, My.Settings.Baud, My.Settings.DataBits, My.Settings.Paridad, My.Settings.Parada, My.Settings.HandShake, Chr(3), My.Settings.Intervalo + 500)
        Catch ex As Exception
            MsgBox("No se puede abrir el puerto serie, configure correctamente el programa")
            frmConfig.ShowDialog()
            End
        End Try

        ' Restarts polling exactly as at load, using the interval that may just have been changed.
        tmrBalanza.Interval = My.Settings.Intervalo
        If tmrBalanza.Interval > 0 Then
            tmrBalanza.Enabled = True
        End If
    End Sub

    Private Sub panelDisplay_Paint(sender As Object, e As PaintEventArgs) Handles panelDisplay.Paint

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
End Class
