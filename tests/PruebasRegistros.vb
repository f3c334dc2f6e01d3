''' <summary>Reglas de los ficheros cifrados: registros DSD, numeracion y eventos por fechas.</summary>
Public Class PruebasRegistros
    Private Const CLAVE As String = "CLAVE_SECRETA_AQUI"

    Private Shared Function Fichero(lineas As IEnumerable(Of String)) As String
        Dim nombre As String = Path.GetTempFileName()
        File.WriteAllLines(nombre, lineas.Select(Function(l) Encriptador.AES_Encrypt(l, CLAVE)))
        Return nombre
    End Function

    Private Shared Function Registros(ParamArray numeros As Integer()) As String
        Return Fichero(numeros.Select(Function(n) $"NOPESADO#{n}#15/12/2026#10:00:00#0#0#1#1,00#1,00#A#B#10000"))
    End Function

    <Fact>
    Public Sub RegistroDSDEnLineaYLeido()
        Dim r As New RegistroDSD With {.TipoRegistro = RegistroDSD.TIPOREGISTRODSD.PESADO, .NumTransaccion = 7, .precio = 2.5D,
            .PesoNeto = 1.25D, .PesoTara = 0.1D, .PLUCodigo = "P", .PLUDescripcion = "Queso", .NumSerie = "10000"}
        Dim linea As String = r.ToString()
        Assert.Equal($"PESADO#7#{r.Fecha}#{r.Hora}#1,25#0,1#0#2,5#3,125#P#Queso#10000", linea)
        Dim leido As New RegistroDSD(linea.Replace(",", "."))
        Assert.Equal(linea, leido.ToString())
        Assert.Equal(3.125D, leido.importe)
        ' Con punto decimal en la cultura la coma sigue siendo la coma decimal.
        EnCultura("en-US", Sub() Assert.Equal(3.125D, New RegistroDSD(linea).importe))
    End Sub

    <Fact>
    Public Sub GetRegistrosLimitesIncluidos()
        GestorDSD.NOMFICHERO = Registros(1, 2, 3, 4, 5)
        Assert.Equal({2, 3, 4}, GestorDSD.getRegistros(2, 4).Select(Function(r) r.NumTransaccion))
        Assert.Empty(GestorDSD.getRegistros(6, 9))
        GestorDSD.NOMFICHERO = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Assert.Empty(GestorDSD.getRegistros(1, 9))
    End Sub

    <Fact>
    Public Sub NumeracionSigueDesdeLaUltimaLinea()
        GestorDSD.NOMFICHERO = Registros(40, 41)
        GestorDSD.getUltimaTransaccion()
        Dim anulacion As RegistroDSD = GestorDSD.registraANULACION("40", New Peso)
        Assert.Equal(42, anulacion.NumTransaccion)
        Assert.Equal(anulacion.ToString(), Encriptador.AES_Decrypt(File.ReadLines(GestorDSD.NOMFICHERO).Last(), CLAVE))
    End Sub

    <Fact>
    Public Sub EventosPorFechas()
        GestorEventos.NOMFICHERO = Fichero({"13/12/2026#09:00:00#INFO#a", "14/12/2026#09:00:00#INFO#b", "14/12/2026#18:00:00#FALLO#c", "16/12/2026#09:00:00#INFO#d"})
        Assert.Equal({"b", "c"}, GestorEventos.getRegistros("14/12/2026", "15/12/2026").Select(Function(e) e.Texto))
        Assert.Empty(GestorEventos.getRegistros("17/12/2026", "18/12/2026"))
        ' El primer evento desde la fecha inicial ya pasa de la final.
        Assert.Empty(GestorEventos.getRegistros("15/12/2026", "15/12/2026"))
        ' Una cultura con otro separador de fecha escribe el evento que luego se consulta.
        EnCultura("de-DE", Sub() GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.INFO, "e"))
        Dim hoy As String = Date.Today.ToString("dd/MM/yyyy")
        Assert.Equal("e", GestorEventos.getRegistros(hoy, hoy).Last().Texto)
    End Sub

    <Fact>
    Public Sub EventosDesdeVariosHilosALaVez()
        ' Como el hilo UDP y el de la interfaz al abrir la configuracion. Solo se cuentan estos: el hilo
        ' UDP de un programa ya cerrado aun puede escribir su FALLO.
        GestorEventos.NOMFICHERO = Path.GetTempFileName()
        Threading.Tasks.Parallel.For(0, 400, Sub(i) GestorEventos.registraEvento(GestorEventos.TIPO_EVENTO.INFO, "hilo"))
        Assert.Equal(400, File.ReadLines(GestorEventos.NOMFICHERO).Count(Function(l) Encriptador.AES_Decrypt(l, CLAVE).EndsWith("#INFO#hilo")))
    End Sub
End Class
