' Stand-in for the retail scale on the serial port (not the real device).
' It plays the scale on the far end of a pseudo-terminal pair: each "I" gets one frame, "C" zeroes
' the scale and "T" takes the current weight as tare. The load on the plate, in kg with '.' as the
' decimal mark, is read again from a text file on every request.
' Usage: mono Balanza.exe <pty> <load file> [serial number]
Imports System.Globalization
Imports System.IO
Imports System.Text

Module Balanza
    Const DIVISION As Decimal = 0.005D
    Const PESO_MINIMO As Decimal = 20 * DIVISION

    Dim carga As Decimal
    Dim cambio As DateTime = DateTime.MinValue
    Dim cero As Decimal
    Dim tara As Decimal

    Sub Main(args As String())
        Dim numSerie As String = If(args.Length > 2, args(2), "10000")
        ' Separate streams: Mono's FileStream shares one buffer between reads and writes.
        Using puerto As New FileStream(args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite),
              salida As New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
            Dim b As Integer = puerto.ReadByte()
            While b >= 0
                leeCarga(args(1))
                Select Case ChrW(b)
                    Case "I"c
                        Dim trama As Byte() = componeTrama(numSerie)
                        salida.Write(trama, 0, trama.Length)
                        salida.Flush()
                    Case "C"c
                        cero = carga
                        tara = 0
                    Case "T"c
                        tara = carga - cero
                End Select
                b = puerto.ReadByte()
            End While
        End Using
    End Sub

    Sub leeCarga(fichero As String)
        Dim nueva As Decimal = 0
        Try
            nueva = Decimal.Parse(File.ReadAllText(fichero).Trim(), CultureInfo.InvariantCulture)
        Catch ex As IOException
        Catch ex As FormatException
        End Try
        If nueva <> carga Then
            carga = nueva
            cambio = DateTime.Now
        End If
    End Sub

    ' 56 bytes and Chr(3): net at 1-8, tare at 10-17, status at 45, serial number at 47-51 and at
    ' 54-55 the last two upper-case hex digits of the sum of bytes 0-53.
    Function componeTrama(numSerie As String) As Byte()
        Dim neto As Decimal = carga - cero - tara
        Dim estado As Integer = 0
        If neto < PESO_MINIMO Then estado += 2
        If tara <> 0 Then estado += 4
        If neto = 0 Then estado += 8
        If (DateTime.Now - cambio).TotalSeconds >= 1 Then estado += 128

        Dim texto As String = " " & neto.ToString("0.000", CultureInfo.InvariantCulture).PadLeft(8) & " " &
            tara.ToString("0.000", CultureInfo.InvariantCulture).PadLeft(8)
        texto = texto.PadRight(47) & numSerie.PadLeft(5).Substring(0, 5) & "  "
        Dim trama As Byte() = Encoding.ASCII.GetBytes(texto & "00" & ChrW(3))
        trama(45) = CByte(estado)
        Dim suma As Integer = 0
        For i = 0 To 53
            suma += trama(i)
        Next
        Encoding.ASCII.GetBytes(Right(suma.ToString("X2"), 2), 0, 2, trama, 54)
        Return trama
    End Function
End Module
