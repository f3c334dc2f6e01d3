''' <summary>
''' Represents one registration record (weighed, unweighed or de-accumulation) and converts it to
''' and from a twelve-field text separated by "#": type, transaction number, date, time, net, tare,
''' units, price, amount, PLU code, PLU description and serial number. The setters of PesoNeto,
''' Unidades and precio recompute importe, so the order in which properties are assigned decides the
''' final amount. UDPComm sends the ToString text of these records back to UDP clients.
''' </summary>
Public Class RegistroDSD
    Private Const SEPARADOR As String = "#"

    Public Enum TIPOREGISTRODSD
        PESADO
        NOPESADO
        DESACUMULACION
    End Enum

    Private mTipoRegistro As TIPOREGISTRODSD
    Private mNumTransaccion As Integer
    Private mFecha As String
    Private mHora As String
    Private mPesoNeto As Decimal
    Private mPesoTara As Decimal
    Private mUnidades As Integer
    Private mPrecio As Decimal
    Private mImporte As Decimal
    Private mPLUCodigo As String
    Private mPLUDescripcion As String
    Private mNumSerie As String

    Public Property TipoRegistro As TIPOREGISTRODSD
        Get
            Return mTipoRegistro
        End Get
        Set(value As TIPOREGISTRODSD)
            mTipoRegistro = value
        End Set
    End Property

    Public Property NumTransaccion As Integer
        Get
            Return mNumTransaccion
        End Get
        Set(value As Integer)
            mNumTransaccion = value
        End Set
    End Property

    Public Property Fecha As String
        Get
            Return mFecha
        End Get
        Set(value As String)
            mFecha = value
        End Set
    End Property

    Public Property Hora As String
        Get
            Return mHora
        End Get
        Set(value As String)
            mHora = value
        End Set
    End Property

    Public Property PesoNeto As Decimal
        Get
            Return mPesoNeto
        End Get
        Set(value As Decimal)
            mPesoNeto = value
            ' Only a positive net weight recalculates the amount from the current price: a price
            ' of 2.50 and a net of 1.200 give 3.000. A zero or negative weight leaves importe
            ' unchanged.
            If mPesoNeto > 0 Then
                mImporte = mPesoNeto * mPrecio
            End If
        End Set
    End Property

    Public Property PesoTara As Decimal
        Get
            Return mPesoTara
        End Get
        Set(value As Decimal)
            mPesoTara = value
        End Set
    End Property

    Public Property Unidades As Integer
        Get
            Return mUnidades
        End Get
        Set(value As Integer)
            mUnidades = value
            ' A positive unit count recalculates the amount from the current price, replacing any
            ' weight-based amount; for example, 3 units at 1.50 give 4.50.
            If mUnidades > 0 Then
                mImporte = mUnidades * mPrecio
            End If
        End Set
    End Property

    Public Property precio As Decimal
        Get
            Return mPrecio
        End Get
        Set(value As Decimal)
            mPrecio = value
            ' Units take priority over weight. With no units the amount is price times net, so a
            ' price set before any weight or units gives an amount of zero.
            If mUnidades > 0 Then
                mImporte = mUnidades * mPrecio
            Else
                mImporte = mPrecio * mPesoNeto
            End If
        End Set


    End Property

    Public Property importe As Decimal
        Get
            Return mImporte
        End Get
        Set(value As Decimal)
            mImporte = value
        End Set
    End Property

    Public Property PLUCodigo As String
        Get
            Return mPLUCodigo
        End Get
        Set(value As String)
            mPLUCodigo = value
        End Set
    End Property

    Public Property PLUDescripcion As String
        Get
            Return mPLUDescripcion
        End Get
        Set(value As String)
            mPLUDescripcion = value
        End Set
    End Property

    Public Property NumSerie As String
        Get
            Return mNumSerie
        End Get
        Set(value As String)
            mNumSerie = value
        End Set
    End Property

    ''' <summary>
    ''' Stamps the current local date and time. TipoRegistro keeps its default, PESADO, the enum's
    ''' first member.
    ''' </summary>
    Public Sub New()
        mFecha = Format(Now, "dd/MM/yyyy")
        mHora = Format(Now, "HH:mm:ss")
    End Sub

    Public Sub New(pCadena As String)
        ' Input with fewer than twelve fields raises an index exception, and non-numeric text in a
        ' numeric field makes the conversion throw.
        Dim partes() As String = pCadena.Split(SEPARADOR)
        ' An unknown type text leaves TipoRegistro at PESADO.
        Select Case partes(0)
            Case "NOPESADO"
                TipoRegistro = TIPOREGISTRODSD.NOPESADO
            Case "PESADO"
                TipoRegistro = TIPOREGISTRODSD.PESADO
            Case "DESACUMULACION"
                TipoRegistro = TIPOREGISTRODSD.DESACUMULACION
        End Select

        NumTransaccion = CInt(partes(1))
        Fecha = partes(2)
        Hora = partes(3)
        ' Dots become commas and the text is parsed with the es-ES decimal comma, so both "1.250"
        ' and "1,250" read as 1.25.
        PesoNeto = Decimal.Parse(partes(4).Replace(".", ","), CultureInfo.GetCultureInfo("es-ES"))
        PesoTara = Decimal.Parse(partes(5).Replace(".", ","), CultureInfo.GetCultureInfo("es-ES"))
        Unidades = CInt(partes(6))
        precio = Decimal.Parse(partes(7).Replace(".", ","), CultureInfo.GetCultureInfo("es-ES"))
        ' Assigned last so that the amount read from the text overrides the one recomputed by the
        ' PesoNeto, Unidades and precio setters above.
        importe = Decimal.Parse(partes(8).Replace(".", ","), CultureInfo.GetCultureInfo("es-ES"))
        PLUCodigo = partes(9)
        PLUDescripcion = partes(10)
        NumSerie = partes(11)
    End Sub

    Public Overrides Function ToString() As String
        Dim cadena As String = ""
        Select Case mTipoRegistro
            Case TIPOREGISTRODSD.NOPESADO
                cadena = "NOPESADO"
            Case TIPOREGISTRODSD.PESADO
                cadena = "PESADO"
            Case TIPOREGISTRODSD.DESACUMULACION
                cadena = "DESACUMULACION"
        End Select
        cadena &= "#" & mNumTransaccion.ToString & "#" & mFecha & "#" & mHora
        ' Decimals use the current culture's separator, which the parsing constructor accepts as
        ' either a dot or a comma.
        cadena &= "#" & mPesoNeto.ToString & "#" & mPesoTara.ToString & "#" & mUnidades.ToString & "#" & mPrecio.ToString & "#" & mImporte.ToString
        ' Codes, descriptions and serial numbers must not contain "#", or parsing the text back
        ' reads shifted fields.
        cadena &= "#" & mPLUCodigo & "#" & mPLUDescripcion & "#" & mNumSerie
        Return cadena
        End Function
End Class
