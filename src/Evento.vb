''' <summary>
''' Holds one event as four strings: the constructor splits a '#'-separated line and assigns its
''' first four fields, in order, to date, time, type and text, and the properties only store and
''' return them.
''' </summary>
Public Class Evento
    Private Const SEPARADOR As String = "#"

    Private mFecha As String
    Private mHora As String
    Private mTipo As String
    Private mTexto As String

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

    Public Property Tipo As String
        Get
            Return mTipo
        End Get
        Set(value As String)
            mTipo = value
        End Set
    End Property

    Public Property Texto As String
        Get
            Return mTexto
        End Get
        Set(value As String)
            mTexto = value
        End Set
    End Property

    ''' <summary>
    ''' pCadena es una linea descifrada de events.reg: fecha#hora#tipo#texto.
    ''' </summary>
    Public Sub New(pCadena As String)
        ' The line needs at least three '#', or partes(3) throws IndexOutOfRangeException; fields
        ' after the fourth are not read.
        Dim partes() As String = pCadena.Split(SEPARADOR)
        Fecha = partes(0)
        Hora = partes(1)
        Tipo = partes(2)
        Texto = partes(3)
    End Sub
End Class
