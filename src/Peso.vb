''' <summary>
''' Holds the shared state of one scale reading for the UDP command server: gross, tare and net
''' weights, stability and indicator flags, checksum text, the price and amount of the last
''' registration, and two control flags. Every property only reads or writes its backing field, with
''' no checks or derived values.
''' </summary>
Public Class Peso
    Private mNumSerie As String
    Private mBruto As Decimal
    Private mTara As Decimal
    Private mNeto As Decimal
    Private mEstable As Boolean
    Private mIndCero As Boolean
    Private mIndTara As Boolean
    Private mIndPMin As Boolean
    Private mIndPFijo As Boolean
    Private mChecksum As String
    ''' <summary>
    ''' While False, UDPComm refuses REGPESADO with COMANDO_NO_POSIBLE. Each REGNOPES, REGPESADO or
    ''' DESACUMULA handled there resets it to False, so one True value allows at most one weighed
    ''' registration.
    ''' </summary>
    Private mComandoPosible As Boolean
    ''' <summary>
    ''' While True, UDPComm answers every datagram with NUM_SERIE_INCORRECTO before looking at the
    ''' command, so even weight requests are refused.
    ''' </summary>
    Private mErrNumSerie As Boolean
    Private mPrecio As Decimal
    Private mImporte As Decimal

    Public Property NumSerie As String
        Get
            Return mNumSerie
        End Get
        Set(value As String)
            mNumSerie = value
        End Set
    End Property

    Public Property Bruto As Decimal
        Get
            Return mBruto
        End Get
        Set(value As Decimal)
            mBruto = value
        End Set
    End Property

    Public Property Tara As Decimal
        Get
            Return mTara
        End Get
        Set(value As Decimal)
            mTara = value
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as assigned; it is not computed here from Bruto minus Tara.
    ''' </summary>
    Public Property Neto As Decimal
        Get
            Return mNeto
        End Get
        Set(value As Decimal)
            mNeto = value
        End Set
    End Property

    Public Property Estable As Boolean
        Get
            Return mEstable
        End Get
        Set(value As Boolean)
            mEstable = value
        End Set
    End Property

    Public Property IndCero As Boolean
        Get
            Return mIndCero
        End Get
        Set(value As Boolean)
            mIndCero = value
        End Set
    End Property

    Public Property IndTara As Boolean
        Get
            Return mIndTara
        End Get
        Set(value As Boolean)
            mIndTara = value
        End Set
    End Property

    Public Property IndPMin As Boolean
        Get
            Return mIndPMin
        End Get
        Set(value As Boolean)
            mIndPMin = value
        End Set
    End Property

    Public Property IndPFijo As Boolean
        Get
            Return mIndPFijo
        End Get
        Set(value As Boolean)
            mIndPFijo = value
        End Set
    End Property

    Public Property Checksum As String
        Get
            Return mChecksum
        End Get
        Set(value As String)
            mChecksum = value
        End Set
    End Property

    Public Property comandoPosible As Boolean
        Get
            Return mComandoPosible
        End Get
        Set(value As Boolean)
            mComandoPosible = value
        End Set
    End Property

    Public Property errNumSerie As Boolean
        Get
            Return mErrNumSerie
        End Get
        Set(value As Boolean)
            mErrNumSerie = value
        End Set
    End Property

    ''' <summary>
    ''' UDPComm copies the price and amount of the last REGNOPES or REGPESADO record into this
    ''' property and into importe.
    ''' </summary>
    Public Property precio As Decimal
        Get
            Return mPrecio
        End Get
        Set(value As Decimal)
            mPrecio = value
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

    ''' <summary>
    ''' Both control flags start False: commands pass the serial check, but REGPESADO stays refused
    ''' until comandoPosible is set True.
    ''' </summary>
    Public Sub New()
        mComandoPosible = False
        mErrNumSerie = False
    End Sub

End Class
