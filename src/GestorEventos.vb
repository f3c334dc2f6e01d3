Imports System.Globalization
Imports System.IO

''' <summary>
''' Each line is one encrypted event: date dd/MM/yyyy, time, type name and text, separated by '#'.
''' </summary>
Module GestorEventos

    Public NOMFICHERO As String = ".\events.reg"
    Private Const CRYPTKEY As String = "CLAVE_SECRETA_AQUI"
    ' El hilo UDP y el de la interfaz escriben eventos a la vez (al cerrar el puerto UDP en
    ' btnConfig_Click, por ejemplo): sin bloqueo el segundo no puede abrir el fichero.
    Private ReadOnly bloqueoFichero As New Object

    Public Enum TIPO_EVENTO
        INFO = 0
        COMANDO = 1
        CAMBIO = 2
        FALLO = 3
        REGISTRO = 4
    End Enum

    ''' <summary>
    ''' Returns events dated from pFechaDesde to pFechaHasta, both days included, and assumes dates
    ''' never go back down the file. Dates must match dd/MM/yyyy exactly or ParseExact throws, and
    ''' nothing here is caught; the file is closed either way.
    ''' </summary>
    Public Function getRegistros(pFechaDesde As String, pFechaHasta As String) As List(Of Evento)

        Dim sr As StreamReader = New StreamReader(NOMFICHERO)
        Dim strLine As String = ""
        Dim decryptedString As String = ""
        Dim hastaAlcanzado As Boolean = False ' cuando se ha alcanzado la fecha a partir de la cual hay que leer
        Dim campoFecha As String = ""
        Dim fechaRegistro As Date
        Dim fechaDesde As Date
        Dim fechahasta As Date
        Dim lEventos As List(Of Evento)

        Try
            fechaDesde = DateTime.ParseExact(pFechaDesde, "dd/MM/yyyy", CultureInfo.InvariantCulture)
            fechahasta = DateTime.ParseExact(pFechaHasta, "dd/MM/yyyy", CultureInfo.InvariantCulture)
            lEventos = New List(Of Evento)


            ' leemos desde pFechaDesde
            While Not sr.EndOfStream And Not hastaAlcanzado
                strLine = sr.ReadLine()
                decryptedString = Encriptador.AES_Decrypt(strLine, CRYPTKEY)
                campoFecha = decryptedString.Split("#")(0)
                fechaRegistro = DateTime.ParseExact(campoFecha, "dd/MM/yyyy", CultureInfo.InvariantCulture)

                hastaAlcanzado = Date.Compare(fechaRegistro, fechaDesde) >= 0
            End While

            If Not hastaAlcanzado OrElse Date.Compare(fechaRegistro, fechahasta) > 0 Then
                Return lEventos
            End If

            ' empezamos a leer
            lEventos.Add(New Evento(decryptedString))

            hastaAlcanzado = False

            ' leemos hasta pFechaHasta
            While Not sr.EndOfStream And Not hastaAlcanzado

                strLine = sr.ReadLine()
                decryptedString = Encriptador.AES_Decrypt(strLine, CRYPTKEY)
                campoFecha = decryptedString.Split("#")(0)
                fechaRegistro = DateTime.ParseExact(campoFecha, "dd/MM/yyyy", CultureInfo.InvariantCulture)

                ' Compares whole days, since the time is kept in another field.
                hastaAlcanzado = Date.Compare(fechaRegistro, fechahasta) > 0
                If Not hastaAlcanzado Then
                    lEventos.Add(New Evento(decryptedString))
                End If
            End While

            Return lEventos
        Finally
            sr.Close()
        End Try


    End Function

    Public Sub registraEvento(pTipoEvento As TIPO_EVENTO, pTextoEvento As String)

        ' The type is written by its enum name, such as FALLO, not its number.
        Dim lstring As String = Now().ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & "#" & Format(Now(), "HH:mm:ss") & "#" & _
            pTipoEvento.ToString() & "#" & pTextoEvento
        Dim encryptedString As String = Encriptador.AES_Encrypt(lstring, CRYPTKEY)
        SyncLock bloqueoFichero
            Dim sw As New StreamWriter(NOMFICHERO, True)
            sw.WriteLine(encryptedString)
            sw.Close()
        End SyncLock

    End Sub

End Module
