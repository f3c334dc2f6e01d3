' Keeps an append-only file of DSD records, one AES-encrypted line per record, and numbers them
' with a counter held in this module. getUltimaTransaccion seeds the counter from the file's last
' line, so it must run before any registra call, or numbering restarts at 1. Each registra
' function increments the counter, fills a RegistroDSD, encrypts its text and appends it as a new
' line. getRegistros and getRegistro decrypt lines from the start, split them on '#' and read
' field 1 as the transaction number, relying on numbers rising down the file.
Option Explicit On
Option Strict On
Imports System.IO


Module GestorDSD
    Public NOMFICHERO As String = ".\DSD.reg"
    Private Const CRYPTKEY As String = "CLAVE_SECRETA_AQUI"

    ''' <summary>
    ''' Last transaction number issued; it stays 0 until getUltimaTransaccion reads the file, so the
    ''' first record then gets 1.
    ''' </summary>
    Private ultimoNumTransaccion As Integer = 0

    ''' <summary>
    ''' Every line is read and overwritten in strLine, so only the final one is decrypted. Example:
    ''' if it decrypts to a#41#..., the counter becomes 41 and the next registra call issues 42. Any
    ''' exception, such as a missing file, is swallowed and leaves the counter as it was.
    ''' </summary>
    Public Sub getUltimaTransaccion()
        Try


            Dim strLine As String = ""
            Dim decryptedString As String = ""
            Dim campos As String() = Nothing

            Dim reader As StreamReader = New StreamReader(NOMFICHERO)

            ' Lectura del fichero
            While Not reader.EndOfStream
                strLine = reader.ReadLine()
            End While
            reader.Close()
            decryptedString = Encriptador.AES_Decrypt(strLine, CRYPTKEY)
            campos = decryptedString.Split("#"c)
            ultimoNumTransaccion = CInt(campos(1))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Registers a sale by units: both weights are set to zero and only the serial number is taken
    ''' from pPeso.
    ''' </summary>
    Public Function registraNOPESADO(pUnidades As Integer, pPrecio As Decimal, pSKU As String, pDescripcion As String, pPeso As Peso) As RegistroDSD

        Dim lRegistro As RegistroDSD = New RegistroDSD()

        lRegistro.precio = pPrecio
        lRegistro.NumSerie = pPeso.NumSerie
        ultimoNumTransaccion += 1
        lRegistro.NumTransaccion = ultimoNumTransaccion

        lRegistro.PesoNeto = 0D
        lRegistro.PesoTara = 0D
        lRegistro.PLUCodigo = pSKU
        lRegistro.PLUDescripcion = pDescripcion
        lRegistro.TipoRegistro = RegistroDSD.TIPOREGISTRODSD.NOPESADO
        lRegistro.Unidades = pUnidades

        Dim lstring As String = ""
        lstring = Encriptador.AES_Encrypt(lRegistro.ToString(), CRYPTKEY)
        ' True opens the file for appending and creates it if absent, so earlier records are kept.
        Dim sw As New StreamWriter(NOMFICHERO, True)
        sw.WriteLine(lstring)
        sw.Close()

        Return lRegistro

    End Function


    ''' <summary>
    ''' Registers a weighed item: net and tare come from ppeso, and Unidades is forced to 0.
    ''' </summary>
    Public Function registraPESADO(pPrecio As Decimal, pSKU As String, pDescripcion As String, ppeso As Peso) As RegistroDSD

        Dim lRegistro As RegistroDSD = New RegistroDSD()

        lRegistro.precio = pPrecio
        lRegistro.NumSerie = ppeso.NumSerie
        ultimoNumTransaccion += 1
        lRegistro.NumTransaccion = ultimoNumTransaccion

        lRegistro.PesoNeto = ppeso.Neto
        lRegistro.PesoTara = ppeso.Tara
        lRegistro.PLUCodigo = pSKU
        lRegistro.PLUDescripcion = pDescripcion
        lRegistro.TipoRegistro = RegistroDSD.TIPOREGISTRODSD.PESADO
        lRegistro.Unidades = 0

        Dim lstring As String = ""
        lstring = Encriptador.AES_Encrypt(lRegistro.ToString(), CRYPTKEY)
        Dim sw As New StreamWriter(NOMFICHERO, True)
        sw.WriteLine(lstring)
        sw.Close()

        Return lRegistro

    End Function

    ''' <summary>
    ''' A cancellation is a new line, not an edit of the old one: PLUCodigo holds the fixed text
    ''' ANULACION and PLUDescripcion holds the cancelled transaction's id.
    ''' </summary>
    Public Function registraANULACION(pIdTransaccion As String, ppeso As Peso) As RegistroDSD

        Dim lRegistro As RegistroDSD = New RegistroDSD()

        lRegistro.precio = 0D
        lRegistro.NumSerie = ppeso.NumSerie
        ultimoNumTransaccion += 1
        lRegistro.NumTransaccion = ultimoNumTransaccion

        lRegistro.PesoNeto = 0D
        lRegistro.PesoTara = 0D
        lRegistro.PLUCodigo = "ANULACION"
        lRegistro.PLUDescripcion = pIdTransaccion
        lRegistro.TipoRegistro = RegistroDSD.TIPOREGISTRODSD.DESACUMULACION
        lRegistro.Unidades = 0

        Dim lstring As String = ""
        lstring = Encriptador.AES_Encrypt(lRegistro.ToString(), CRYPTKEY)
        Dim sw As New StreamWriter(NOMFICHERO, True)
        sw.WriteLine(lstring)
        sw.Close()

        Return lRegistro

    End Function

    ''' <summary>
    ''' One reader serves two passes: the first skips to the first number at or above pDesde, and
    ''' the second collects records until a number exceeds pHasta. Example: with records 1 to 10,
    ''' pDesde 5 and pHasta 7 return 5, 6 and 7, and reading 8 ends the loop.
    ''' </summary>
    Public Function getRegistros(pDesde As Integer, pHasta As Integer) As List(Of RegistroDSD)

        Dim strLine As String = ""
        Dim decryptedString As String = ""
        Dim campos As String() = Nothing
        Dim nTransaccion As Integer
        Dim hastaAlcanzado As Boolean = False ' cuando se ha alcanzado el numtransaccion a partir del cual hay que leer
        ' hasta el que hay leer
        Dim lRegistros As List(Of RegistroDSD) = New List(Of RegistroDSD)
        Dim lRegistro As RegistroDSD = New RegistroDSD()
        Dim sr As StreamReader = Nothing

        Try
            ' leemos desde pDesde
            sr = New StreamReader(NOMFICHERO)

            While Not sr.EndOfStream And Not hastaAlcanzado
                strLine = sr.ReadLine()
                decryptedString = Encriptador.AES_Decrypt(strLine, CRYPTKEY)
                campos = decryptedString.Split("#"c)
                nTransaccion = CInt(campos(1))

                hastaAlcanzado = nTransaccion >= pDesde

            End While
        Catch ex As Exception
            ' A read or parse failure in the first pass produces an empty list.
            hastaAlcanzado = False
        End Try

        ' The list is also empty when pDesde is past the last record or greater than pHasta,
        ' because the first match then already exceeds pHasta.
        If Not hastaAlcanzado OrElse nTransaccion > pHasta Then
            If sr IsNot Nothing Then sr.Close()
            Return lRegistros
        End If

        ' creamos el primer registro
        lRegistro = New RegistroDSD(decryptedString)
        lRegistros.Add(lRegistro)

        ' empezamos a leer
        hastaAlcanzado = False

        ' Errors in this pass are not caught and reach the caller; the file is closed either way.
        Try
            While Not sr.EndOfStream And Not hastaAlcanzado

                strLine = sr.ReadLine()
                decryptedString = Encriptador.AES_Decrypt(strLine, CRYPTKEY)
                campos = decryptedString.Split("#"c)
                nTransaccion = CInt(campos(1))
                ' Comprobamos si hay que dejar de leer
                hastaAlcanzado = nTransaccion > pHasta

                If Not hastaAlcanzado Then
                    lRegistro = New RegistroDSD(decryptedString)
                    lRegistros.Add(lRegistro)
                End If

            End While
        Finally
            sr.Close()
        End Try
        Return lRegistros
    End Function

    ''' <summary>
    ''' Scans from the start for an exact match on pId. If there is no match or reading fails, the
    ''' blank RegistroDSD built below is returned, never Nothing.
    ''' </summary>
    Public Function getRegistro(pId As Integer) As RegistroDSD

        Dim strLine As String = ""
        Dim decryptedString As String = ""
        Dim campos As String() = Nothing
        Dim nTransaccion As Integer
        Dim hastaAlcanzado As Boolean = False ' cuando se ha alcanzado el numtransaccion buscado
        Dim lRegistro As RegistroDSD = New RegistroDSD()
        Dim sr As StreamReader = Nothing

        Try
            ' leemos hasta encontrar pId
            sr = New StreamReader(NOMFICHERO)

            While Not sr.EndOfStream And Not hastaAlcanzado
                strLine = sr.ReadLine()
                decryptedString = Encriptador.AES_Decrypt(strLine, CRYPTKEY)
                campos = decryptedString.Split("#"c)
                nTransaccion = CInt(campos(1))

                hastaAlcanzado = nTransaccion = pId

            End While
        Catch ex As Exception
            hastaAlcanzado = False
        End Try
        If sr IsNot Nothing Then sr.Close()

        If hastaAlcanzado Then
            ' creamos el registro
            lRegistro = New RegistroDSD(decryptedString)
        End If


        Return lRegistro
    End Function
End Module
