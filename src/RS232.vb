Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' Opens a serial port configured from text settings, then runs a background thread that reads
''' lines in a loop and keeps only the most recent one for getLastMessage to poll. Any read failure,
''' including a timeout, replaces that message with "ERROR". startRS232Comm must run before
''' stopRS232Comm, which clears the loop flag, waits for the reader thread and then closes the port.
''' isOpen reports the loop flag, not the port state.
''' </summary>
Module RS232
    Private _serialPort As New SerialPort
    Private readThread As Thread = New Thread(AddressOf Read)
    Private _RS232read As Boolean
    Private message As String

    Public Sub startRS232Comm(pPortName As String, pBaud As Integer, pDataBits As Integer, pParity As String, pStop As Integer, pHandShake As String, FinLinea As String, timeout As Integer)

        _serialPort.PortName = pPortName
        _serialPort.BaudRate = pBaud

        ' Parity and handshake texts that match no case leave the port's previous setting in
        ' place.
        Select Case pParity
            Case "Par"
                _serialPort.Parity = Parity.Even
            Case "Impar"
                _serialPort.Parity = Parity.Odd
            Case "Ninguno"
                _serialPort.Parity = Parity.None

        End Select

        _serialPort.Encoding = System.Text.Encoding.GetEncoding(1252)
        _serialPort.DataBits = pDataBits
        ' The number maps straight onto the StopBits enum: 1 gives One and 2 gives Two.
        _serialPort.StopBits = CType(pStop, StopBits)

        Select Case pHandShake
            Case "Ninguno"
                _serialPort.Handshake = Handshake.None
            Case "XON/XOF"
                _serialPort.Handshake = Handshake.XOnXOff
            Case "RS"
                _serialPort.Handshake = Handshake.RequestToSend
        End Select

        _serialPort.NewLine = FinLinea
        _serialPort.ReadTimeout = timeout
        _serialPort.WriteTimeout = timeout

        _serialPort.Open()
        _RS232read = True

        readThread = New Thread(AddressOf Read)
        readThread.Start()

    End Sub

    Public Function isOpen() As Boolean
        Return _RS232read
    End Function

    Public Sub stopRS232Comm()
        _RS232read = False
        readThread.Join()
        _serialPort.Close()
    End Sub

    Public Sub Write(pMessage As String)
        If _serialPort.IsOpen Then
            _serialPort.Write(pMessage)
        End If
    End Sub

    Public Sub Read()

        While (_RS232read)
            Try

                ' Each line overwrites the previous one, so a line that is not polled before the
                ' next one arrives is lost.
                message = _serialPort.ReadLine()

            Catch ex As Exception
                message = "ERROR"
            End Try
        End While
    End Sub

    Public Function getPortNames() As List(Of String)
        Dim lista As New List(Of String)
        For Each s As String In System.IO.Ports.SerialPort.GetPortNames()
            lista.Add(s)
        Next
        Return lista
    End Function

    Public Function getLastMessage() As String
        Return message
    End Function

End Module
