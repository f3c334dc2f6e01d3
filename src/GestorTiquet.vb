' Builds and prints a till receipt from an XML string. imprimeTiquet loads the string into the
' module field miXML, attaches print_PrintPage to a new PrintDocument and calls Print. The handler
' then reads fixed element paths from miXML and draws every section on a single page, top to
' bottom. Positions are in millimetres, and each line moves down by paso. miXML must be loaded
' before Print raises the page event, and each new call replaces the previous document.
Imports System.Drawing.Printing
Imports System.Xml

Module GestorTiquet
    ''' <summary>
    ''' Shared between the two methods: imprimeTiquet fills it and print_PrintPage reads it while
    ''' drawing.
    ''' </summary>
    Private miXML As XmlDocument
    Const nomfuente As String = "Courier New"
    Const tamfuente As Integer = 8
    ''' <summary>
    ''' Vertical step per printed line, in millimetres, because the handler sets PageUnit to
    ''' Millimeter. The font size of 8 is still in points.
    ''' </summary>
    Const paso As Integer = 3
    ''' <summary>
    ''' LoadXml throws on malformed input before any printing is set up. The caller must supply an
    ''' XML ticket with every element path that print_PrintPage queries.
    ''' </summary>
    Public Sub imprimeTiquet(ByVal pCadena As String)
        'el pCadena debe ser un documento con la codificación del tiquet
        Dim print As New System.Drawing.Printing.PrintDocument
        miXML = New XmlDocument
        miXML.LoadXml(pCadena)

        ' The handler has to be attached before Print, because Print is what raises PrintPage.
        AddHandler print.PrintPage, AddressOf print_PrintPage
        Dim prvDialog As New PrintPreviewDialog
        prvDialog.WindowState = FormWindowState.Maximized
        print.Print()
    End Sub
    ''' <summary>
    ''' Draws the whole ticket in one call. SelectSingleNode returns Nothing when a path is missing,
    ''' so every queried element must exist, even if empty, or reading InnerText fails. Courier New
    ''' is monospaced, so space padding gives column alignment on a 39–40 character line.
    ''' </summary>
    Private Sub print_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim iniX As Integer = 0
        Dim iniY As Integer = 5
        Dim fontTitulo As Font
        Dim fontRegistro As Font
        Dim miNodo As XmlNode
        Dim miOut As String
        Dim iniTexto As Integer

        fontRegistro = New Font(nomfuente, tamfuente, FontStyle.Regular)
        fontTitulo = New Font(nomfuente, tamfuente, FontStyle.Bold)
        ' From here on, iniX, iniY and paso are millimetre coordinates on the page.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        ' RAZON SOCIAL
        iniY = iniY + paso
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/LICENCIA/NOMFISCAL")
        miOut = miNodo.InnerText.Trim
        ' Centres the text in 39 columns by left-padding it to half the free space plus its
        ' length. For a 7-character name: (39-7)/2 = 16, plus 7 gives 23, so PadLeft adds 16
        ' spaces. Odd remainders go through implicit Integer conversion, which rounds to even:
        ' length 8 gives 23.5, which becomes 24. Text longer than 39 gives a width below its
        ' length, so PadLeft leaves it unchanged.
        iniTexto = ((39 - Len(miOut)) / 2) + Len(miOut)
        e.Graphics.DrawString(miOut.PadLeft(iniTexto), fontRegistro, Brushes.Black, iniX, iniY)

        ' NOMBRE COMERCIAL
        iniY = iniY + paso
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/LICENCIA/NOMCOMERCIAL")
        miOut = miNodo.InnerText.Trim
        iniTexto = ((39 - Len(miOut)) / 2) + Len(miOut)
        e.Graphics.DrawString(miOut.PadLeft(iniTexto), fontRegistro, Brushes.Black, iniX, iniY)

        ' DIRRECION
        iniY = iniY + paso
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/LICENCIA/DIRECCION")
        miOut = miNodo.InnerText.Trim
        iniTexto = ((39 - Len(miOut)) / 2) + Len(miOut)
        e.Graphics.DrawString(miOut.PadLeft(iniTexto), fontRegistro, Brushes.Black, iniX, iniY)

        ' CP LOCALIDAD
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/LICENCIA/CP")
        miOut = miNodo.InnerText.Trim
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/LICENCIA/LOCALIDAD")
        iniY = iniY + paso
        ' Postcode and locality share one centred line, joined by a single space.
        miOut = miOut + " " + miNodo.InnerText.Trim
        iniTexto = ((39 - Len(miOut)) / 2) + Len(miOut)
        e.Graphics.DrawString(miOut.PadLeft(iniTexto), fontRegistro, Brushes.Black, iniX, iniY)

        ' CIF
        iniY = iniY + paso
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/LICENCIA/NIF")
        miOut = miNodo.InnerText.Trim
        iniTexto = ((39 - Len(miOut)) / 2) + Len(miOut)
        e.Graphics.DrawString(miOut.PadLeft(iniTexto), fontRegistro, Brushes.Black, iniX, iniY)


        ' SI SON DATOS DISTINTOS DE LICENCIA
        iniY = iniY + paso
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/CLIENTE/NOMBRE")
        ' Each client field gets its own centred line, printed and given vertical space only when
        ' its trimmed text is not empty.
        If miNodo.InnerText.Trim <> "" Then
            iniY = iniY + paso
            miOut = miNodo.InnerText.Trim
            iniTexto = ((39 - Len(miOut)) / 2) + Len(miOut)
            e.Graphics.DrawString(miOut.PadLeft(iniTexto), fontRegistro, Brushes.Black, iniX, iniY)
        End If
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/CLIENTE/NIF")
        If miNodo.InnerText.Trim <> "" Then
            iniY = iniY + paso
            miOut = miNodo.InnerText.Trim
            iniTexto = ((39 - Len(miOut)) / 2) + Len(miOut)
            e.Graphics.DrawString(miOut.PadLeft(iniTexto), fontRegistro, Brushes.Black, iniX, iniY)
        End If
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/CLIENTE/DIRECCION")
        If miNodo.InnerText.Trim <> "" Then
            iniY = iniY + paso
            miOut = miNodo.InnerText.Trim
            iniTexto = ((39 - Len(miOut)) / 2) + Len(miOut)
            e.Graphics.DrawString(miOut.PadLeft(iniTexto), fontRegistro, Brushes.Black, iniX, iniY)
        End If
        ' Reset so the client postcode line cannot reuse the issuer's postcode and locality text.
        ' If only LOCALIDAD is present, the line starts with a space, and that space counts in the
        ' centring.
        miOut = ""
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/CLIENTE/CP")
        If miNodo.InnerText.Trim <> "" Then
            miOut = miNodo.InnerText.Trim
        End If
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/CLIENTE/LOCALIDAD")
        If miNodo.InnerText.Trim <> "" Then
            miOut = miOut + " " + miNodo.InnerText.Trim
        End If
        If miOut <> "" Then
            iniY = iniY + paso
            iniTexto = ((39 - Len(miOut)) / 2) + Len(miOut)
            e.Graphics.DrawString(miOut.PadLeft(iniTexto), fontRegistro, Brushes.Black, iniX, iniY)
        End If

        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/CLIENTE/PROVINCIA")
        If miNodo.InnerText.Trim <> "" Then
            iniY = iniY + paso
            miOut = miNodo.InnerText.Trim
            iniTexto = ((39 - Len(miOut)) / 2) + Len(miOut)
            e.Graphics.DrawString(miOut.PadLeft(iniTexto), fontRegistro, Brushes.Black, iniX, iniY)
        End If
        'CONTINUAMOS
        iniY = iniY + paso
        ' Separators are 40 characters, one wider than the 39 used for centring.
        e.Graphics.DrawString("----------------------------------------", fontRegistro, Brushes.Black, iniX, iniY)
        ' TIPO Y NUMERO DE DOCUMENTO
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/DOC/TIPO")
        iniY = iniY + paso
        e.Graphics.DrawString(miNodo.InnerText.Trim, fontRegistro, Brushes.Black, iniX, iniY)
        ' NUMERO DEL DOCUMENTO Y FECHA
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/DOC/NUMERO")
        Dim stNumero As String = miNodo.InnerText.Trim
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/DOC/FECHA")
        Dim stFecha As String = miNodo.InnerText.Trim
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/DOC/TERMINAL")
        ' Produces "date   Num: terminal / number", left-aligned with no centring.
        miOut = stFecha.Trim + "   Num: " + miNodo.InnerText.Trim + " / " + stNumero.Trim

        iniY = iniY + paso
        e.Graphics.DrawString(miOut.Trim, fontRegistro, Brushes.Black, iniX, iniY)
        ' NUMERO DE TARJETA DE PUNTOS
        miNodo = miXML.DocumentElement.SelectSingleNode("CABECERA/DOC/TARJETAPUNTOS")
        If miNodo.InnerText.Trim <> "" Then
            iniY = iniY + paso
            e.Graphics.DrawString("Tarjeta de Puntos: " + miNodo.InnerText.Trim, fontRegistro, Brushes.Black, iniX, iniY)
        End If
        'LINEAS DE VENTA ARTICULOS
        iniY = iniY + paso
        e.Graphics.DrawString("----------------------------------------", fontRegistro, Brushes.Black, iniX, iniY)
        iniY = iniY + paso
        e.Graphics.DrawString("Nº de Transaccion", fontRegistro, Brushes.Black, iniX, iniY)
        iniY = iniY + paso
        ' This header is exactly 40 characters and matches the detail row built below.
        e.Graphics.DrawString("Uni/Peso Articulo          Precio  Total", fontRegistro, Brushes.Black, iniX, iniY)
        iniY = iniY + paso
        e.Graphics.DrawString("----------------------------------------", fontRegistro, Brushes.Black, iniX, iniY)
        Dim vTotal As Decimal = 0
        Dim miRegistroDSD As RegistroDSD
        Dim vImporte As String
        Dim vTituloUnidades As String
        Dim vTituloPrecio As String
        Dim stTotal As String
        ' Only LINEA elements whose text is numeric are printed. Each one is turned into a key for
        ' GestorDSD.getRegistro and gives two rows: the raw value under the transaction header,
        ' then the detail row.
        For Each miNodo In miXML.DocumentElement.SelectNodes("LINEAS/LINEA")
            If IsNumeric(miNodo.InnerText) Then
                ' Val reads the leading number from the text and CInt converts it to the Integer
                ' key.
                miRegistroDSD = GestorDSD.getRegistro(CInt(Val(miNodo.InnerText)))
                Console.WriteLine(miNodo.Name + " " + miNodo.InnerText)
                iniY = iniY + paso
                e.Graphics.DrawString(miNodo.InnerText.Trim, fontRegistro, Brushes.Black, iniX, iniY)
                ' A PESADO record shows PesoNeto with three decimals. Every other type shows
                ' Unidades as a whole number.
                If miRegistroDSD.TipoRegistro = RegistroDSD.TIPOREGISTRODSD.PESADO Then
                    vTituloUnidades = miRegistroDSD.PesoNeto.ToString("0.000")
                Else
                    vTituloUnidades = miRegistroDSD.Unidades.ToString("0")
                End If
                ' The running sum of line amounts is used later as the discount base and as the
                ' start of TOTAL EUROS.
                vTotal = vTotal + miRegistroDSD.importe
                vTituloPrecio = miRegistroDSD.precio.ToString("0.00")
                vImporte = miRegistroDSD.importe.ToString("0.00")
                ' Pads to 17 characters, then keeps the rightmost 17. A 20-character description
                ' loses its first 3 characters, and a short one is padded with trailing spaces.
                miOut = Right(miRegistroDSD.PLUDescripcion.PadRight(17), 17)
                iniY = iniY + paso
                ' Column widths are 6+3+17+1+6+1+6 = 40, matching the header row. Values longer
                ' than their width push later columns to the right.
                e.Graphics.DrawString(vTituloUnidades.PadLeft(6) + "   " + miOut + " " + vTituloPrecio.PadLeft(6) + " " + vImporte.PadLeft(6), fontRegistro, Brushes.Black, iniX, iniY)

            End If
        Next

        iniY = iniY + paso
        e.Graphics.DrawString("----------------------------------------", fontRegistro, Brushes.Black, iniX, iniY)
        miNodo = miXML.DocumentElement.SelectSingleNode("DTOS/PORC")
        ' Stays "0" when no discount block prints, so the total below adds zero.
        Dim miImporte = "0"
        miOut = miNodo.InnerText.Trim
        ' The discount block appears only when PORC is non-empty and not exactly "0,00". Other
        ' zero spellings such as "0" still print it.
        If miOut <> "" And miOut <> "0,00" Then
            iniY = iniY + paso
            e.Graphics.DrawString(" % Dto        Base Dto.       Total Dto.", fontRegistro, Brushes.Black, iniX, iniY)
            iniY = iniY + paso
            stNumero = miNodo.InnerText.Trim.PadLeft(7)
            miNodo = miXML.DocumentElement.SelectSingleNode("DTOS/IMPORTE")
            miImporte = miNodo.InnerText.Trim.PadLeft(6)
            ' The discount base shown is the line total rounded to 2 places. Decimal.ToString uses
            ' the current culture, while the XML values are shown as received.
            miOut = stNumero + "        " + Math.Round(vTotal, 2).ToString.PadLeft(7) + "          " + miImporte
            e.Graphics.DrawString(miOut, fontRegistro, Brushes.Black, iniX, iniY)
            iniY = iniY + paso
            e.Graphics.DrawString("----------------------------------------", fontRegistro, Brushes.Black, iniX, iniY)
        End If

        ' The discount IMPORTE is added to the line total as given, parsed with Spanish formatting
        ' (comma decimal). For the total to drop, a discount must be negative in the XML. For
        ' example, 12.50 plus "-1,25" gives 11.25.
        stTotal = Math.Round(vTotal + Decimal.Parse(miImporte, CultureInfo.GetCultureInfo("es-ES")), 2).ToString
        iniY = iniY + paso
        e.Graphics.DrawString("       TOTAL EUROS:   " + stTotal, fontRegistro, Brushes.Black, iniX, iniY)
        iniY = iniY + paso
        e.Graphics.DrawString("----------------------------------------", fontRegistro, Brushes.Black, iniX, iniY)

        Dim miParte As Integer
        ' Collects the non-empty pieces of one IMPUESTO node. The array is always one slot longer
        ' than the pieces stored, because it is resized after each addition.
        Dim miCadena(0) As String
        Dim totalImpuesto As Decimal
        Dim miBase As String
        Dim miRee As String
        Dim miReeImporte As String
        Dim miImporteImpuesto As String
        For Each miNodo In miXML.DocumentElement.SelectNodes("COBRO/IMPUESTO")
            miOut = miNodo.InnerText.Trim
            ' MOSTRAR UNICAMENTE LOS IMPUESTOS EN LOS QUE LA BASE IMPONIBLE NO ES 0
            Dim miImpuestoPorc As String
            ' The text is split on CR only. A piece that is empty or just an LF is dropped, and an
            ' LF left at the start of a piece is removed by the Trim calls below.
            Dim cadena() As String = Split(miOut, Chr(13))
            ' The count restarts for each IMPUESTO node, but the array is reused across nodes.
            miParte = 0
            For z = 0 To cadena.Length - 1
                If cadena(z) <> Chr(10) AndAlso cadena(z) <> "" Then
                    totalImpuesto = Asc(cadena(z))
                    miCadena(miParte) = cadena(z)
                    miParte += 1
                    ReDim Preserve miCadena(miParte)
                End If
            Next

            ' Pieces are read in groups of four: base, surcharge percentage, surcharge amount, tax
            ' percentage. Length-2 is the last filled index, so the piece count must be a multiple
            ' of four.
            For z = 0 To miCadena.Length - 2 Step 4
                miBase = miCadena(z).Trim
                miRee = miCadena(z + 1).Trim
                miReeImporte = miCadena(z + 2).Trim
                miImpuestoPorc = miCadena(z + 3).Trim
                ' A group whose base is exactly "0,00" prints nothing at all, including its
                ' surcharge.
                If miBase <> "0,00" Then
                    iniY = iniY + paso
                    e.Graphics.DrawString("  %IMP        Base Imp.        Total Imp", fontRegistro, Brushes.Black, iniX, iniY)
                    iniY = iniY + paso
                    ' The tax amount is base × percentage / 100, rounded to 2 places. A base of
                    ' "10,00" at "21,00" gives 2.10, printed with the current culture's separator.
                    Dim mTmp As Decimal = Math.Round((Decimal.Parse(miBase, CultureInfo.GetCultureInfo("es-ES")) * Decimal.Parse(miImpuestoPorc, CultureInfo.GetCultureInfo("es-ES"))) / 100, 2)
                    miImporteImpuesto = mTmp.ToString
                    e.Graphics.DrawString(miBase.PadLeft(7) + "       " + miImpuestoPorc.PadLeft(7) + "          " + miImporteImpuesto.PadLeft(7), fontRegistro, Brushes.Black, iniX, iniY)
                    ' The surcharge lines are added under a printed tax group only when its
                    ' surcharge percentage is not exactly "0,00".
                    If miRee <> "0,00" Then
                        iniY = iniY + paso
                        e.Graphics.DrawString("  %Rec. Equ.    Imp. Rec. Equ.", fontRegistro, Brushes.Black, iniX, iniY)
                        iniY = iniY + paso
                        e.Graphics.DrawString(miRee.PadLeft(7) + "          " + miReeImporte.PadLeft(7), fontRegistro, Brushes.Black, iniX, iniY)
                    End If
                End If
            Next
        Next
        ' DATOS DEL COBRO
        miNodo = miXML.DocumentElement.SelectSingleNode("COBRO/FORMASPAGO/FPAGO1/NOMBRE")
        ' The first payment method always prints, and its IMPORTE must be a comma-decimal number.
        ' Methods 2 and 3 print only when NOMBRE is not empty.
        stNumero = miNodo.InnerText.Trim.PadLeft(10)
        miNodo = miXML.DocumentElement.SelectSingleNode("COBRO/FORMASPAGO/FPAGO1/IMPORTE")
        ' Decimal.Parse accepts the untrimmed text because its default number style allows
        ' surrounding whitespace.
        stTotal = Math.Round(Decimal.Parse(miNodo.InnerText, CultureInfo.GetCultureInfo("es-ES")), 2).ToString
        miOut = "  " + stNumero + "         " + stTotal.PadLeft(10)
        iniY = iniY + paso
        e.Graphics.DrawString("Importe cobrado (Imp. Inc.)", fontRegistro, Brushes.Black, iniX, iniY)
        iniY = iniY + paso
        ' Trim removes the leading spaces and the name's own padding, so the name ends up
        ' left-aligned. The amount keeps its right alignment from PadLeft(10).
        e.Graphics.DrawString(miOut.Trim, fontRegistro, Brushes.Black, iniX, iniY)
        ' DATOS DEL COBRO
        miNodo = miXML.DocumentElement.SelectSingleNode("COBRO/FORMASPAGO/FPAGO2/NOMBRE")
        ' Same layout as the first payment method, including the repeated heading line.
        If miNodo.InnerText.Trim <> "" Then
            stNumero = miNodo.InnerText.Trim.PadLeft(10)
            miNodo = miXML.DocumentElement.SelectSingleNode("COBRO/FORMASPAGO/FPAGO2/IMPORTE")
            stTotal = Math.Round(Decimal.Parse(miNodo.InnerText, CultureInfo.GetCultureInfo("es-ES")), 2).ToString
            miOut = "  " + stNumero + "         " + stTotal.PadLeft(10)
            iniY = iniY + paso
            e.Graphics.DrawString("Importe cobrado (Imp. Inc.)", fontRegistro, Brushes.Black, iniX, iniY)
            iniY = iniY + paso
            e.Graphics.DrawString(miOut.Trim, fontRegistro, Brushes.Black, iniX, iniY)
        End If
        ' DATOS DEL COBRO FORMA 3
        miNodo = miXML.DocumentElement.SelectSingleNode("COBRO/FORMASPAGO/FPAGO3/NOMBRE")
        If miNodo.InnerText.Trim <> "" Then
            stNumero = miNodo.InnerText.Trim.PadLeft(10)
            miNodo = miXML.DocumentElement.SelectSingleNode("COBRO/FORMASPAGO/FPAGO3/IMPORTE")
            stTotal = Math.Round(Decimal.Parse(miNodo.InnerText, CultureInfo.GetCultureInfo("es-ES")), 2).ToString
            miOut = "  " + stNumero + "         " + stTotal.PadLeft(10)
            iniY = iniY + paso
            e.Graphics.DrawString("Importe cobrado (Imp. Inc.)", fontRegistro, Brushes.Black, iniX, iniY)
            iniY = iniY + paso
            e.Graphics.DrawString(miOut.Trim, fontRegistro, Brushes.Black, iniX, iniY)
        End If
        iniY = iniY + paso
        ' The second step leaves a blank line before the starred box.
        iniY = iniY + paso
        e.Graphics.DrawString("****************************************", fontRegistro, Brushes.Black, iniX, iniY)
        miNodo = miXML.DocumentElement.SelectSingleNode("COBRO/TOTAL")
        ' The amounts for TOTAL, ENTREGADO and DEVOLUCION come from the XML, not from the line
        ' sum. Each label is 23 characters, so the 10-wide amounts end in the same column.
        stTotal = Math.Round(Decimal.Parse(miNodo.InnerText, CultureInfo.GetCultureInfo("es-ES")), 2).ToString
        iniY = iniY + paso
        e.Graphics.DrawString("** TOTAL: . . . . . . ." + stTotal.PadLeft(10), fontRegistro, Brushes.Black, iniX, iniY)
        miNodo = miXML.DocumentElement.SelectSingleNode("COBRO/ENTREGADO")
        stTotal = Math.Round(Decimal.Parse(miNodo.InnerText, CultureInfo.GetCultureInfo("es-ES")), 2).ToString
        iniY = iniY + paso
        e.Graphics.DrawString("** ENTREGADO: . . . . ." + stTotal.PadLeft(10), fontRegistro, Brushes.Black, iniX, iniY)
        miNodo = miXML.DocumentElement.SelectSingleNode("COBRO/DEVOLUCION")
        stTotal = Math.Round(Decimal.Parse(miNodo.InnerText, CultureInfo.GetCultureInfo("es-ES")), 2).ToString
        iniY = iniY + paso
        e.Graphics.DrawString("** DEVOLUCION:  . . . ." + stTotal.PadLeft(10), fontRegistro, Brushes.Black, iniX, iniY)
        iniY = iniY + paso
        e.Graphics.DrawString("****************************************", fontRegistro, Brushes.Black, iniX, iniY)
        iniY = iniY + paso
        e.Graphics.DrawString("----------------------------------------", fontRegistro, Brushes.Black, iniX, iniY)
        ' PUNTOS ACUMULADOS Y SORTEO
        iniY = iniY + paso
        miNodo = miXML.DocumentElement.SelectSingleNode("INFPUNTOS/ACUMULADOS")
        ' Points values are right-aligned in 5 characters after the label.
        miOut = miNodo.InnerText.Trim.PadLeft(5)
        e.Graphics.DrawString("PUNTOS ACUMULADOS:" + miOut, fontRegistro, Brushes.Black, iniX, iniY)
        iniY = iniY + paso
        miNodo = miXML.DocumentElement.SelectSingleNode("INFPUNTOS/TPUNTOS")
        miOut = miNodo.InnerText.Trim.PadLeft(5)
        e.Graphics.DrawString("TOTAL DE PUNTOS  :" + miOut, fontRegistro, Brushes.Black, iniX, iniY)

        ' SALUDO DEL EMPELADO
        iniY = iniY + paso
        miNodo = miXML.DocumentElement.SelectSingleNode("PIE/EMPLEADO")
        miOut = miNodo.InnerText.Trim
        e.Graphics.DrawString("Le atendió " + miOut, fontRegistro, Brushes.Black, iniX, iniY)
        Dim miTexto1 As String = ""
        Dim miTexto2 As String = ""
        ' NOTAS 1 Y 2
        iniY = iniY + paso
        miNodo = miXML.DocumentElement.SelectSingleNode("PIE/NOTAS1")
        ' Each optional footer line advances the position only when it is drawn, so missing notes
        ' leave no gap.
        If miNodo.InnerText.Trim <> "" Then
            miTexto1 = miNodo.InnerText.Trim
            e.Graphics.DrawString(miTexto1, fontRegistro, Brushes.Black, iniX, iniY)
            iniY = iniY + paso
        End If
        miNodo = miXML.DocumentElement.SelectSingleNode("PIE/NOTAS2")
        If miNodo.InnerText.Trim <> "" Then
            miTexto1 = miNodo.InnerText.Trim
            e.Graphics.DrawString(miTexto1, fontRegistro, Brushes.Black, iniX, iniY)
            iniY = iniY + paso
        End If
        iniY = iniY + paso
        miNodo = miXML.DocumentElement.SelectSingleNode("PIE/TITDTO")
        If miNodo.InnerText.Trim <> "" Then
            miTexto1 = miNodo.InnerText.Trim
            e.Graphics.DrawString(miTexto1, fontRegistro, Brushes.Black, iniX, iniY)
            iniY = iniY + paso
        End If
        miNodo = miXML.DocumentElement.SelectSingleNode("PIE/TXTDTO")
        If miNodo.InnerText.Trim <> "" Then
            miOut = miNodo.InnerText.Trim
            ' TXTDTO is split at 39 characters. Text of 50 characters prints 39 and then 11 on the
            ' next line, and anything past character 78 is not printed. If the text fits in 39
            ' characters, the first line is left empty and the text goes on the second.
            If Len(miOut) > 39 Then
                miTexto2 = Mid(miOut, 1, 39).Trim
                miOut = Mid(miOut, 40, 39).Trim
            End If
            e.Graphics.DrawString(miTexto2, fontRegistro, Brushes.Black, iniX, iniY)
            iniY = iniY + paso
            e.Graphics.DrawString(miOut, fontRegistro, Brushes.Black, iniX, iniY)
        End If

        ' PUNTOS DE AVANCE PARA RECORTAR
        iniY = iniY + 60
        e.Graphics.DrawString(" ", fontRegistro, Brushes.Black, iniX, iniY)

        ' The whole ticket is drawn in this one call, so PrintPage is not raised for a second
        ' page.
        e.HasMorePages = False
        ' Both fonts are created in each call, so they are disposed here when drawing ends.
        fontRegistro.Dispose()
        fontTitulo.Dispose()
    End Sub

End Module
