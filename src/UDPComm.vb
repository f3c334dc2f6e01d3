Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Runs a UDP command server. A background thread receives ASCII datagrams, splits them on "#",
''' dispatches on the first field and replies to the sender's address on a fixed reply port.
''' Commands read or change the shared miPeso state, send zero and tare codes to the scale through
''' RS232.Write, pass registrations to SB12.GestorDSD and ticket printing to GestorTiquet, and log
''' through GestorEventos. startUDPComm must run before stopUDPComm.
''' </summary>
Module UDPComm
    Public miPeso As New Peso
    Private Const TOKEN As String = "#"
    Private receiveUdpClient As UdpClient

    Private sendUdpClient As New UdpClient
    ''' <summary>
    ''' Receive fills this with each sender's address. Replies reuse only the address, with
    ''' puertoEnvio as the port, so the sender's source port is ignored.
    ''' </summary>
    Private receiveEndPoint As New IPEndPoint(IPAddress.Any, 0)
    Private sendEndPoint As IPEndPoint

    Private _stopUDP As Boolean = True

    Private ThreadReceive As Thread
    ''' <summary>
    ''' C-CERO, T-TARA,PESO,REGNOPES,PESADO,DESACUMULA
    ''' </summary>

    Public Enum UDP_TIPOSERROR
        ''' <summary>
        ''' Numbering starts at 1, so error replies run from "ER#01" to "ER#06".
        ''' </summary>
        TRAMA_INCORRECTA = 1
        COMANDO_DESCONOCIDO
        COMANDO_NO_POSIBLE
        PESO_INESTABLE
        NUM_SERIE_INCORRECTO
        PESO_MINIMO
    End Enum
    Private puertoEnvio As Integer

    ''' <summary>
    ''' Inicia el servicio de recepción UDP
    ''' </summary>
    ''' <param name="pPuertoRecepcion">Puerto para recibir</param>
    ''' <param name="pPuertoEnvio">Puerto para enviar</param>
    Public Sub startUDPComm(pPuertoRecepcion As Integer, pPuertoEnvio As Integer)
        puertoEnvio = pPuertoEnvio
        _stopUDP = False
        receiveUdpClient = New UdpClient(pPuertoRecepcion)
        ThreadReceive = New Thread(AddressOf ReceiveMessages)
        ThreadReceive.Start()
    End Sub

    Public Sub stopUDPComm()
        _stopUDP = True
        ' Closing makes a blocked Receive throw. The loop's catch handles it, and the loop then
        ' ends because _stopUDP is already True.
        receiveUdpClient.Close()
    End Sub

    Private Sub ReceiveMessages()
        While Not _stopUDP
            Try
                Dim recBuf As Byte() = receiveUdpClient.Receive(receiveEndPoint)
                Dim msg As String = Encoding.ASCII.GetString(recBuf)

                Dim partes() As String = msg.Split(TOKEN)
                sendEndPoint = New IPEndPoint(receiveEndPoint.Address, puertoEnvio)

                ' Checked before dispatch, so while the serial flag is set no command runs, not
                ' even PESO.
                If miPeso.errNumSerie Then
                    enviaERROR(UDP_TIPOSERROR.NUM_SERIE_INCORRECTO)
                    Continue While
                End If

                ' Command names must match exactly; trailing characters such as a newline after
                ' the name fall into the unknown-command case.
                Select Case partes(0)
                    Case "PESO"
                        EnviaPeso()
                    Case "CERO"
                        GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.COMANDO, "CERO desde " & sendEndPoint.ToString)
                        ' The single letter is written with no line end, and OK is sent whether or
                        ' not the port was open.
                        RS232.Write("C")
                        enviaOK()
                    Case "TARA"
                        GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.COMANDO, "TARA desde " & sendEndPoint.ToString)
                        RS232.Write("T")
                        enviaOK()
                    Case "REGNOPES"
                        ' Field 1 must be an integer and field 2 a decimal with a dot or a comma.
                        ' Missing fields or bad numbers throw and are answered with
                        ' TRAMA_INCORRECTA. Unlike REGPESADO, this command does not check
                        ' comandoPosible.
                        Dim datos As RegistroDSD = SB12.GestorDSD.registraNOPESADO(CInt(partes(1)), Decimal.Parse(partes(2).Replace(".", ","), CultureInfo.GetCultureInfo("es-ES")), partes(3), partes(4), miPeso)
                        GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.COMANDO, "NO PESADO id=" & datos.NumTransaccion.ToString & " desde " & sendEndPoint.ToString)
                        ' The character count is used as the byte length, which matches because
                        ' ASCII encoding yields one byte per character.
                        sendUdpClient.Send(Encoding.ASCII.GetBytes(datos.ToString), datos.ToString.Length, sendEndPoint)
                        miPeso.comandoPosible = False

                        miPeso.precio = datos.precio
                        miPeso.importe = datos.importe

                    Case "REGPESADO"
                        ' Checks run in order and only the first failure is reported: a reading
                        ' that is both unstable and below the minimum answers PESO_MINIMO.
                        If Not miPeso.comandoPosible Then
                            enviaERROR(UDP_TIPOSERROR.COMANDO_NO_POSIBLE)
                            Exit Select
                        End If
                        If miPeso.IndPMin Then
                            enviaERROR(UDP_TIPOSERROR.PESO_MINIMO)
                            Exit Select
                        End If
                        If Not miPeso.Estable Then
                            enviaERROR(UDP_TIPOSERROR.PESO_INESTABLE)
                            Exit Select
                        End If

                        Dim datos As RegistroDSD = SB12.GestorDSD.registraPESADO(Decimal.Parse(partes(1).Replace(".", ","), CultureInfo.GetCultureInfo("es-ES")), partes(2), partes(3), miPeso)
                        GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.COMANDO, "PESADO id=" & datos.NumTransaccion.ToString & " desde " & sendEndPoint.ToString)
                        sendUdpClient.Send(Encoding.ASCII.GetBytes(datos.ToString), datos.ToString.Length, sendEndPoint)
                        miPeso.comandoPosible = False
                        miPeso.precio = datos.precio
                        miPeso.importe = datos.importe

                    Case "DESACUMULA"
                        Dim datos As RegistroDSD = SB12.GestorDSD.registraANULACION(partes(1), miPeso)
                        GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.COMANDO, "DESACUMULACION id=" & datos.NumTransaccion.ToString & " desde " & sendEndPoint.ToString)
                        sendUdpClient.Send(Encoding.ASCII.GetBytes(datos.ToString), datos.ToString.Length, sendEndPoint)
                        miPeso.comandoPosible = False
                    Case "TIQUET"
                        GestorTiquet.imprimeTiquet(partes(1))
                        enviaOK()
                    Case Else
                        enviaERROR(UDP_TIPOSERROR.COMANDO_DESCONOCIDO)
                End Select

            Catch ex As Exception
                enviaERROR(UDP_TIPOSERROR.TRAMA_INCORRECTA)
            End Try
        End While
    End Sub

    Private Sub EnviaPeso()
        Dim st As String = ""

        ' The custom format pads to four integer and three decimal digits, so 12.5 gives
        ' "0012.500", using the current culture's decimal separator. The flags follow as True or
        ' False, for example "0012.500#0000.000#0012.500#False#False#False#False".
        st &= miPeso.Bruto.ToString("0000.000")
        st &= TOKEN
        st &= miPeso.Tara.ToString("0000.000")
        st &= TOKEN
        st &= miPeso.Neto.ToString("0000.000")
        st &= TOKEN
        st &= miPeso.IndCero.ToString
        st &= TOKEN
        st &= miPeso.IndTara.ToString
        st &= TOKEN
        st &= miPeso.IndPFijo.ToString
        st &= TOKEN
        st &= miPeso.IndPMin.ToString

        sendEndPoint = New IPEndPoint(receiveEndPoint.Address, puertoEnvio)
        sendUdpClient.Send(Encoding.ASCII.GetBytes(st), Len(st), sendEndPoint)
    End Sub

    Private Sub enviaOK()
        sendEndPoint = New IPEndPoint(receiveEndPoint.Address, puertoEnvio)
        sendUdpClient.Send(Encoding.ASCII.GetBytes("OK"), 2, sendEndPoint)
    End Sub

    Private Sub enviaERROR(codError As UDP_TIPOSERROR)
        ' Codes run from 1 to 6, so the text is always five characters; for example,
        ' PESO_INESTABLE gives "ER#04", which matches the fixed length of 5.
        Dim num As Integer = CInt(codError)
        ' Logging and sending failures are swallowed, so this method can be called from the
        ' receive loop's catch without an exception escaping the thread.
        Try
            GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.FALLO, "ERROR COMANDO UDP " & num.ToString("00"))
            sendEndPoint = New IPEndPoint(receiveEndPoint.Address, puertoEnvio)
            sendUdpClient.Send(Encoding.ASCII.GetBytes("ER" & TOKEN & num.ToString("00")), 5, sendEndPoint)
        Catch ex As Exception
        End Try

    End Sub


End Module
