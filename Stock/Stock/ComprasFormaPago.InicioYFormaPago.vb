' Runs the startup, colour handling and payment-line list of a purchase payment form. On load it
' reads the gradient colours from ElriVo.xml, builds the detail DataTables, copies the caller's
' payment rows into them and totals them in the base currency. Closing writes the colours back.
' Payment lines live in detFormaPago, keyed by LIN, a 1-based consecutive number; cheque, card,
' credit-note and retention rows point to a line through LINEA, so deletion renumbers both sides.
' Fields such as CodTipoPago, Moneda and NumCaja act as a staging area: they must be filled before
' MakeDataSetFormaPago copies them into a row.
Imports BD.Compartido
Imports BD.Datos

Namespace Stock
Partial Public Class ComprasFormaPago
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The refresh repaints the gradient with the new colour, and Color1/Color2 keep the colours'
    ''' Color.Name strings, the same form _Closing writes to the file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()

    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area
    ''' in place of the default background. LinearGradientBrush throws on a zero-width or
    ''' zero-height rectangle, for example when the form is minimized, and the empty Catch then
    ''' leaves the background unpainted for that pass. Finally disposes the brush whether or not
    ''' painting succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim brocha As Brush = Nothing
        Try
            brocha = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brocha, Me.ClientRectangle)
        Catch
        Finally
            If brocha IsNot Nothing Then brocha.Dispose()
        End Try


    End Sub


    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so a resize must repaint everything, or the
    ''' old gradient would stay stretched over part of the form.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()

    End Sub


    Private Sub Configuraciones()


        ' ElriVo.xml is read from the folder of the executing assembly. Load throws if the file
        ' is missing, and a missing configuration or Usuario element fails here.
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim path As String = Assembly.Location
        Dim Directorio As String
        Dim ArchivoConfig As String = path

        Directorio = System.IO.Path.GetDirectoryName(path)

        Dim fichero_config As New System.IO.FileInfo(Directorio + ("\ElriVo.xml"))
        Dim ficheroXML As New System.Xml.XmlDocument

        ficheroXML.Load(fichero_config.FullName)

        ' Only "add" children of configuration/Usuario are examined. An add element without a key
        ' or value attribute makes GetNamedItem return Nothing, and the .Value access then throws.
        For Each miNode As System.Xml.XmlNode In ficheroXML("configuration")("Usuario")


            If miNode.Name = "add" Then

                If miNode.Attributes.GetNamedItem("key").Value = "CompraColor1" Then

                    ' The stored value is the same Color.Name string that _Closing writes, so the
                    ' colours saved on one close are the ones applied on the next load.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(miNode.Attributes.GetNamedItem("value").Value.ToString)

                End If

                If miNode.Attributes.GetNamedItem("key").Value = "CompraColor2" Then

                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(miNode.Attributes.GetNamedItem("value").Value.ToString)

                End If

            End If

        Next


    End Sub

    ''' <summary>
    ''' Reloads the file instead of reusing the document read at load, then overwrites only the
    ''' value attributes of existing CompraColor1 and CompraColor2 keys. If those keys are absent,
    ''' nothing is added and the colours are not kept. Save rewrites the whole file, and any load or
    ''' save exception escapes from the Closing handler.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing


        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = Assembly.Location
        Dim Directorio As String
        Dim ArchivoConfig As String = path

        Directorio = System.IO.Path.GetDirectoryName(path)


        Dim fichero_config As New System.IO.FileInfo(Directorio + ("\ElriVo.xml"))
        Dim ficheroXML As New System.Xml.XmlDocument

        ficheroXML.Load(fichero_config.FullName)

        For Each miNode As System.Xml.XmlNode In ficheroXML("configuration")("Usuario")


            If miNode.Name = "add" Then

                If miNode.Attributes.GetNamedItem("key").Value = "CompraColor1" Then

                    miNode.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString

                End If
                If miNode.Attributes.GetNamedItem("key").Value = "CompraColor2" Then

                    miNode.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If

        Next
        ficheroXML.Save(fichero_config.FullName)

    End Sub

    ''' <summary>
    ''' Attached in Texto with AddHandler rather than Handles. Asc gives 27 for the Escape
    ''' character, which equals Keys.Escape, so pressing Esc closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim k As Short
        k = Asc(e.KeyChar)

        If k = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If

    End Sub


    ''' <summary>
    ''' Clears every entry panel and turns off all five edit flags, so the next accepted entry is
    ''' appended as a new line instead of overwriting row lineaPago.
    ''' </summary>
    Private Sub Limpiar()

        limpiarFormaDePago()
        LimpiarCheque()
        LimpiarTarjeta()
        LimpiarNotaCredito()
        LimpiarRetencion()
        modificarFormaPago = False
        modificarCheque = False
        modificarTarjeta = False
        modificarNotaCredito = False
        modificarRetencion = False


        ' Assigning the integer 0 to Text stores the string "0", so the totals read as zero rather
        ' than blank.
        TxtImporteIngresado.Text = 0
        TxtImporteFormaPago.Text = 0
        TxtTotalFormaPago.Text = 0
        TxtMonedaVuelto.Text = 0
        TabControl1.SelectedIndex = 0
        TextBox5.Focus()

    End Sub

    ''' <summary>
    ''' Sets label captions, fonts and the accept tooltip, and hooks the Esc handler.
    ''' </summary>
    Private Sub Texto()

        Me.Label59.Text = "Tipo*"
        Me.Label56.Text = "Moneda*"
        Me.Label53.Text = "Cotización"
        Me.Label52.Text = "Importe"
        Me.Label66.Text = "Banco*"
        Me.Label65.Text = "Número"
        Me.Label4.Text = "Tipo Débito*"

        Me.Label6.Text = "Tipo Cheque*"

        Me.Label62.Text = "Beneficiario"
        Me.Label61.Text = "Vencimiento"
        Me.Label70.Text = "Tipo*"
        Me.Label69.Text = "Número"
        Me.Label71.Text = "Número"
        Me.Label43.Text = "Nº de Cuenta*"
        Me.Label78.Text = "Total Factura"
        Me.Label76.Text = "Vuelto"
        Me.Label77.Text = "Total Pagado"
        Me.Label1.Text = "Caja*"
        Me.Label3.Text = "Concepto*"
        Me.Label8.Text = "Fecha de Pago"

        Me.cmdAceptar.Text = "&Aceptar"

        Dim mDrawFontStyle As System.Drawing.FontStyle
        ' The Or combines the flags, so Label77 and Label74 are both bold and underlined, while
        ' the labels beside them are bold only.
        mDrawFontStyle = System.Drawing.FontStyle.Bold Or FontStyle.Underline
        Label78.Font = New Font("Microsoft Sans Serif", 20, FontStyle.Bold)
        Label77.Font = New Font("Microsoft Sans Serif", 20, mDrawFontStyle)
        Label76.Font = New Font("Microsoft Sans Serif", 20, FontStyle.Bold)
        Label76.ForeColor = Color.IndianRed
        Label75.Font = New Font("Microsoft Sans Serif", 20, FontStyle.Bold)
        Label74.Font = New Font("Microsoft Sans Serif", 20, mDrawFontStyle)
        Label73.Font = New Font("Microsoft Sans Serif", 20, FontStyle.Bold)
        Label73.ForeColor = Color.IndianRed

        Tool1.SetToolTip(Me.cmdAceptar, "Acepta un registro")

        AddHandler Me.KeyPress, AddressOf Salir

    End Sub


    ''' <summary>
    ''' Order matters here. The colours are read first so the first paint uses them. Each MakeTable
    ''' call must create its table before Rows.Clear and the Cargar calls touch it.
    ''' detFormaPagoDatos and the other source tables must hold DataTables by the time Load runs.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Configuraciones()

        Call MakeTableFormaPago()
        Call MakeTableCheque()
        Call MakeTableTarjeta()
        Call MakeTableNotaCredito()
        Call MakeTableRetencion()

        detFormaPago.Rows.Clear()
        dtCheque.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtRetencion.Rows.Clear()
        ' Both money boxes and the retention total use canDecimales, so they display the same
        ' number of decimals.
        Me.TxtImporteIngresado.TxtMonedaDecimales = CStr(canDecimales)
        Me.TxtMonedaVuelto.TxtMonedaDecimales = canDecimales
        Me.TxtTotalImporteRetencion.TxtMonedaDecimales = canDecimales
        Me.Fecha2.Text = Fecha3.FechaCadena
        Call CargarFormaPago(detFormaPagoDatos)
        ' CalcularVuelto runs only after CargarFormaPago has built the lines and written
        ' TxtTotalFormaPago.
        Call CalcularVuelto()
        Call CargarCheque(detChequeDatos)

        Call CargarTarjeta(detTarjetaDatos)
        Call CargarNotaCredito(detNotaCreditoDatos)
        Call CargarRetencion(detRetencionDatos)

        ' When modificar is 1 focus starts on the payment date; otherwise it starts on the accept
        ' button.
        If modificar = 1 Then
            Fecha2.Focus()
        Else
            Me.cmdAceptar.Focus()

        End If


    End Sub

    ''' <summary>
    ''' Rebuilds detFormaPago from a source table. Each row is copied into the staging fields and
    ''' controls, its amount is converted to the base currency and added to importeIngresado, and
    ''' MakeDataSetFormaPago then appends it. It appends only while modificarFormaPago is False; if
    ''' True, the first row is written to index lineaPago of the just-cleared table instead.
    ''' </summary>
    Private Sub CargarFormaPago(ByVal detFormaPagoDatos As DataTable)

        Dim dtbFormaPago As DataTable = detFormaPagoDatos
        Dim rowCount As Int32
        detFormaPago.Rows.Clear()

        Call limpiarFormaDePago()

        Try

            importeIngresado = 0

            For rowCount = 0 To dtbFormaPago.Rows.Count - 1

                CodTipoPago = dtbFormaPago.Rows(rowCount)("CODTIPOPAGO")
                TipoPago = dtbFormaPago.Rows(rowCount)("NUMTIPOPAGO")
                NumCaja = dtbFormaPago.Rows(rowCount)("NUMCAJA")
                NumeroCaja = dtbFormaPago.Rows(rowCount)("NUMEROCAJA")
                CodConcepto = dtbFormaPago.Rows(rowCount)("CODCONCEPTO")
                NumConcepto = dtbFormaPago.Rows(rowCount)("NUMCONCEPTO")
                DesConcepto = dtbFormaPago.Rows(rowCount)("DESCONCEPTO")
                NumeroEgreso = dtbFormaPago.Rows(rowCount)("NUMEROEGRESO")
                codmoneda = dtbFormaPago.Rows(rowCount)("CODMONEDA")
                Moneda = dtbFormaPago.Rows(rowCount)("NUMMONEDA")
                ' DecimalMonedaPago runs after codmoneda and Moneda are set for this row and
                ' before the row's amounts are placed in the controls.
                Call DecimalMonedaPago()
                cotizacion1.TextoSQL(CDec(dtbFormaPago.Rows(rowCount)("COTIZACION1")))
                cotizacion2.TextoSQL(CDec(dtbFormaPago.Rows(rowCount)("COTIZACION2")))
                TxtImporteFormaPago.TextoSQL(CDec(dtbFormaPago.Rows(rowCount)("IMPORTE")))
                ' The amount is read back from the control's text, so the value summed is what the
                ' control holds after TextoSQL, not the raw column value.
                importePago = CDec(TxtImporteFormaPago.Text)

                ' Moneda is the row's currency and NumMoneda is the base currency; a line already
                ' in the base currency is added unchanged.
                If Moneda = NumMoneda Then

                    importeIngresado = importeIngresado + importePago

                Else

                    ' Converts with importe × COTIZACION1 ÷ COTIZACION2, rounded per line.
                    ' Example: importe 10.33, COTIZACION1 3, COTIZACION2 2 gives 15.495. With
                    ' CANDECIMALESIMPORTE at 2, Math.Round's default round-half-to-even gives
                    ' 15.50; if the base currency has 0 decimals it gives 15. Because each line is
                    ' rounded, the total can differ from rounding the sum once.
                    aux = CDec(cotizacion1.Text)
                    importeAuxiliar = importePago * aux
                    aux = CDec(cotizacion2.Text)


                    ' The DECIMALES value of the base currency, not of the row's currency, decides
                    ' whether conversions are rounded to whole units.
                    If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", NumMoneda, EmpCodigo)) = 0 Then
                        canDecimalesRedondeoFormaPago = 0
                    Else
                        canDecimalesRedondeoFormaPago = CANDECIMALESIMPORTE
                    End If

                    importeIngresado = importeIngresado + (Math.Round(importeAuxiliar / aux, canDecimalesRedondeoFormaPago))


                End If

                Call MakeDataSetFormaPago()
                ' Clearing after each row keeps one line's values from leaking into the next.
                Call limpiarFormaDePago()

            Next

            ' The total is written once, after all rows. An exception skips this step, but Finally
            ' still applies the grid style.
            TxtTotalFormaPago.TextoSQL(importeIngresado)


        Catch ex As Exception

            MsgBox(ex.ToString)

        Finally
            Call MakeDataStyleFormaPago()

        End Try

    End Sub

    ''' <summary>
    ''' Creates an empty detFormaPago. LIN is the Int64 primary key, so adding a duplicate LIN
    ''' raises a constraint error. Amounts and exchange rates are stored as strings, exactly as the
    ''' controls hold them.
    ''' </summary>
    Private Sub MakeTableFormaPago()

        detFormaPago = New DataTable("detFormaPago")

        Dim PrimaryKeyColumns(1) As DataColumn

        Dim LineaFormaPago As New DataColumn("LIN", GetType(System.Int64))
        Dim NumeroCodTipoPago As New DataColumn("CODTIPOPAGO", GetType(System.Int64))
        Dim NumeroTipoPago As New DataColumn("NUMTIPOPAGO", GetType(System.String))
        Dim NumeroCodMoneda As New DataColumn("CODMONEDA", GetType(System.Int64))
        Dim NumeroMoneda As New DataColumn("NUMMONEDA", GetType(System.String))
        Dim NumerocotizacionMoneda1 As New DataColumn("COTIZACION1", GetType(System.String))
        Dim NumerocotizacionMoneda2 As New DataColumn("COTIZACION2", GetType(System.String))
        Dim ImporteFormaPago As New DataColumn("IMPORTE", GetType(System.String))
        Dim NumeroNumCaja As New DataColumn("NUMCAJA", GetType(System.String))
        Dim NumeroNumeroCaja As New DataColumn("NUMEROCAJA", GetType(System.String))
        Dim NumeroCodConcepto As New DataColumn("CODCONCEPTO", GetType(System.Int64))
        Dim NumeroNumConcepto As New DataColumn("NUMCONCEPTO", GetType(System.String))
        Dim NumeroDesConcepto As New DataColumn("DESCONCEPTO", GetType(System.String))
        Dim NumeroNumeroEgreso As New DataColumn("NUMEROEGRESO", GetType(System.String))

        detFormaPago.Columns.Add(LineaFormaPago)
        PrimaryKeyColumns(0) = LineaFormaPago

        detFormaPago.PrimaryKey = PrimaryKeyColumns
        detFormaPago.Columns.Add(NumeroCodTipoPago)
        detFormaPago.Columns.Add(NumeroTipoPago)
        detFormaPago.Columns.Add(NumeroCodMoneda)
        detFormaPago.Columns.Add(NumeroMoneda)
        detFormaPago.Columns.Add(NumerocotizacionMoneda1)
        detFormaPago.Columns.Add(NumerocotizacionMoneda2)
        detFormaPago.Columns.Add(ImporteFormaPago)
        detFormaPago.Columns.Add(NumeroNumCaja)
        detFormaPago.Columns.Add(NumeroNumeroCaja)
        detFormaPago.Columns.Add(NumeroCodConcepto)
        detFormaPago.Columns.Add(NumeroNumConcepto)
        detFormaPago.Columns.Add(NumeroDesConcepto)
        detFormaPago.Columns.Add(NumeroNumeroEgreso)
    End Sub
    ''' <summary>
    ''' The style takes effect only because its MappingName equals the table name "detFormaPago".
    ''' LIN has width 0 so it stays hidden while still in the data. Cotizaciones and codes are not
    ''' shown.
    ''' </summary>
    Private Sub MakeDataStyleFormaPago()

        Dim formatoFormaPago As New DataGridTableStyle

        formatoFormaPago.MappingName = "detFormaPago"
        formatoFormaPago.AlternatingBackColor = Color.LightGray
        formatoFormaPago.AllowSorting = False

        Dim columnaEstiloFormaPago1 As New DataGridTextBoxColumn
        columnaEstiloFormaPago1.MappingName = "LIN"
        columnaEstiloFormaPago1.HeaderText = "N°"
        columnaEstiloFormaPago1.Width = 0
        formatoFormaPago.GridColumnStyles.Add(columnaEstiloFormaPago1)

        columnaEstiloFormaPago1 = New DataGridTextBoxColumn
        columnaEstiloFormaPago1.MappingName = "NUMTIPOPAGO"
        columnaEstiloFormaPago1.HeaderText = "Forma de Pago"
        columnaEstiloFormaPago1.Width = 80
        formatoFormaPago.GridColumnStyles.Add(columnaEstiloFormaPago1)

        columnaEstiloFormaPago1 = New DataGridTextBoxColumn
        columnaEstiloFormaPago1.MappingName = "NUMMONEDA"
        columnaEstiloFormaPago1.HeaderText = "Moneda"
        columnaEstiloFormaPago1.Width = 80
        formatoFormaPago.GridColumnStyles.Add(columnaEstiloFormaPago1)

        columnaEstiloFormaPago1 = New DataGridTextBoxColumn
        columnaEstiloFormaPago1.MappingName = "IMPORTE"
        columnaEstiloFormaPago1.HeaderText = "Importe "
        columnaEstiloFormaPago1.Width = 100
        columnaEstiloFormaPago1.Alignment = HorizontalAlignment.Right
        formatoFormaPago.GridColumnStyles.Add(columnaEstiloFormaPago1)

        columnaEstiloFormaPago1 = New DataGridTextBoxColumn
        columnaEstiloFormaPago1.MappingName = "NUMEROCAJA"
        columnaEstiloFormaPago1.HeaderText = "Nº Caja"
        columnaEstiloFormaPago1.Width = 80
        columnaEstiloFormaPago1.Alignment = HorizontalAlignment.Center
        formatoFormaPago.GridColumnStyles.Add(columnaEstiloFormaPago1)

        columnaEstiloFormaPago1 = New DataGridTextBoxColumn
        columnaEstiloFormaPago1.MappingName = "DESCONCEPTO"
        columnaEstiloFormaPago1.HeaderText = "Concepto"
        columnaEstiloFormaPago1.Width = 150
        formatoFormaPago.GridColumnStyles.Add(columnaEstiloFormaPago1)

        columnaEstiloFormaPago1 = New DataGridTextBoxColumn
        columnaEstiloFormaPago1.MappingName = "NUMEROEGRESO"
        columnaEstiloFormaPago1.HeaderText = "Número"
        columnaEstiloFormaPago1.Width = 100
        formatoFormaPago.GridColumnStyles.Add(columnaEstiloFormaPago1)

        formatoFormaPago.SelectionBackColor = System.Drawing.Color.PaleGreen

        dgFormaPago.ReadOnly = True
        ' A grid cannot hold two table styles with the same MappingName, so the previous style is
        ' cleared to let this method run more than once.
        dgFormaPago.TableStyles.Clear()

        dgFormaPago.TableStyles.Add(formatoFormaPago)
    End Sub


    ''' <summary>
    ''' Writes the staging fields into detFormaPago. In edit mode it overwrites the 0-based row
    ''' lineaPago and clears every edit flag. Otherwise it appends a line whose LIN is count + 1.
    ''' </summary>
    Private Sub MakeDataSetFormaPago()

        If modificarFormaPago Then
            'modifica la forma de pago
            detFormaPago.Rows(lineaPago)("CODTIPOPAGO") = CodTipoPago
            detFormaPago.Rows(lineaPago)("NUMTIPOPAGO") = TipoPago
            detFormaPago.Rows(lineaPago)("CODMONEDA") = codmoneda
            detFormaPago.Rows(lineaPago)("NUMMONEDA") = Moneda
            detFormaPago.Rows(lineaPago)("COTIZACION1") = cotizacion1.Text
            detFormaPago.Rows(lineaPago)("COTIZACION2") = cotizacion2.Text
            detFormaPago.Rows(lineaPago)("IMPORTE") = TxtImporteFormaPago.Text
            detFormaPago.Rows(lineaPago)("NUMCAJA") = NumCaja
            detFormaPago.Rows(lineaPago)("NUMEROCAJA") = NumeroCaja
            detFormaPago.Rows(lineaPago)("CODCONCEPTO") = CodConcepto
            detFormaPago.Rows(lineaPago)("NUMCONCEPTO") = NumConcepto
            detFormaPago.Rows(lineaPago)("DESCONCEPTO") = DesConcepto
            detFormaPago.Rows(lineaPago)("NUMEROEGRESO") = NumeroEgreso
            modificarFormaPago = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
            modificarRetencion = False

        Else
            Dim NewLIN As Int32
            Dim nuevafila As DataRow
            NewLIN = detFormaPago.Rows.Count + 1

            nuevafila = detFormaPago.NewRow

            nuevafila("Lin") = NewLIN

            ' The row is added with only LIN set, and the remaining columns are filled through its
            ' index afterwards.
            detFormaPago.Rows.Add(nuevafila)


            detFormaPago.Rows(NewLIN - 1)("CODTIPOPAGO") = CodTipoPago
            detFormaPago.Rows(NewLIN - 1)("NUMTIPOPAGO") = TipoPago
            detFormaPago.Rows(NewLIN - 1)("CODMONEDA") = codmoneda
            detFormaPago.Rows(NewLIN - 1)("NUMMONEDA") = Moneda
            detFormaPago.Rows(NewLIN - 1)("COTIZACION1") = cotizacion1.Text
            detFormaPago.Rows(NewLIN - 1)("COTIZACION2") = cotizacion2.Text
            detFormaPago.Rows(NewLIN - 1)("IMPORTE") = TxtImporteFormaPago.Text
            detFormaPago.Rows(NewLIN - 1)("NUMCAJA") = NumCaja
            detFormaPago.Rows(NewLIN - 1)("NUMEROCAJA") = NumeroCaja
            detFormaPago.Rows(NewLIN - 1)("CODCONCEPTO") = CodConcepto
            detFormaPago.Rows(NewLIN - 1)("NUMCONCEPTO") = NumConcepto
            detFormaPago.Rows(NewLIN - 1)("DESCONCEPTO") = DesConcepto
            detFormaPago.Rows(NewLIN - 1)("NUMEROEGRESO") = NumeroEgreso
        End If

    End Sub

    ''' <summary>
    ''' linea_6 is 1-based, hence the -1. Only type, amount, cash box, concept and document number
    ''' are loaded back into the editing controls; the type's description is looked up again rather
    ''' than stored.
    ''' </summary>
    Private Sub CargarLineaFormaPago()


        TextBox5.Tag = detFormaPago.Rows(linea_6 - 1)("CODTIPOPAGO")
        TextBox5.Text = detFormaPago.Rows(linea_6 - 1)("NUMTIPOPAGO")
        Label60.Text = funcion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", TextBox5.Tag, EmpCodigo)

        TxtMoneda32.Text = detFormaPago.Rows(linea_6 - 1)("IMPORTE")
        TextBox1.Tag = detFormaPago.Rows(linea_6 - 1)("NUMCAJA")
        TextBox1.Text = detFormaPago.Rows(linea_6 - 1)("NUMEROCAJA")
        TextBox2.Tag = detFormaPago.Rows(linea_6 - 1)("CODCONCEPTO")
        TextBox2.Text = detFormaPago.Rows(linea_6 - 1)("NUMCONCEPTO")
        Label2.Text = detFormaPago.Rows(linea_6 - 1)("DESCONCEPTO")
        NumeroEgreso = detFormaPago.Rows(linea_6 - 1)("NUMEROEGRESO")

        TextBox5.Focus()

    End Sub

    Private Sub EliminarDetalleFormaPago()

        ' Select Case True with its single case works as an If: with a negative lineaPago nothing
        ' is deleted and only the grid refresh and focus below run.
        Select Case True


            Case lineaPago >= 0

                ' The 4 added to the style is the Yes/No button set.
                If MsgBox("¿Está seguro de eliminar esta Forma de Pago?", 4 + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then

                    'realiza el borrado

                    Select Case detFormaPago.Rows(lineaPago)("NUMTIPOPAGO")


                        ' The payment type code decides which detail table loses its records
                        ' before the line itself is deleted.
                        Case Is = "CHE"

                            'elimina detalle cheque
                            EliminaCheque()

                        Case Is = "TAR"

                            EliminaTarjeta()


                        Case Is = "NC"

                            EliminaNotaCredito()

                        Case Is = "RET"

                            EliminaRetencion()


                    End Select


                    Dim i As Int32
                    Dim j As Int32
                    Dim canregistros As Int32

                    detFormaPago.Rows(lineaPago).Delete()

                    For i = 1 To detFormaPago.Rows.Count
                        canregistros = dtCheque.Rows.Count
                        j = 1
                        While j <= canregistros
                            If dtCheque.Rows(j - 1)("LINEA") = detFormaPago.Rows(i - 1)("LIN") Then
                                dtCheque.Rows(j - 1)("LINEA") = i
                            End If
                            j = j + 1

                        End While

                        canregistros = dtTarjeta.Rows.Count
                        j = 1
                        While j <= canregistros
                            If dtTarjeta.Rows(j - 1)("LINEA") = detFormaPago.Rows(i - 1)("LIN") Then
                                dtTarjeta.Rows(j - 1)("LINEA") = i
                            End If
                            j = j + 1

                        End While

                        canregistros = dtNotaCredito.Rows.Count
                        j = 1
                        While j <= canregistros
                            If dtNotaCredito.Rows(j - 1)("LINEA") = detFormaPago.Rows(i - 1)("LIN") Then
                                dtNotaCredito.Rows(j - 1)("LINEA") = i
                            End If
                            j = j + 1
                        End While

                        canregistros = dtRetencion.Rows.Count
                        j = 1
                        While j <= canregistros
                            If dtRetencion.Rows(j - 1)("LINEA") = detFormaPago.Rows(i - 1)("LIN") Then
                                dtRetencion.Rows(j - 1)("LINEA") = i
                            End If
                            j = j + 1
                        End While
                        detFormaPago.Rows(i - 1)("LIN") = i
                    Next
                    Dim rowCount As Int32

                    'calcula el importe ingresado
                    importeIngresado = 0
                    ' Recomputes the total from the remaining rows. Every line, including
                    ' base-currency lines, uses importe × COTIZACION1 ÷ the value in TxtMonedaC1,
                    ' rounded per line. Example: importe 200, COTIZACION1 5, TxtMonedaC1 2.5 gives
                    ' 400.
                    For rowCount = 0 To detFormaPago.Rows.Count - 1

                        cotizacion1.Text = detFormaPago.Rows(rowCount)("Cotizacion1")
                        TxtImporteFormaPago.Text = detFormaPago.Rows(rowCount)("IMPORTE")

                        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", NumMoneda, EmpCodigo)) = 0 Then
                            canDecimalesRedondeoFormaPago = 0
                        Else
                            canDecimalesRedondeoFormaPago = CANDECIMALESIMPORTE
                        End If

                        importeIngresado = CDec(CDbl(importeIngresado) + (Math.Round(CDbl(TxtImporteFormaPago.Text) * CDbl(cotizacion1.Text) / CDbl(TxtMonedaC1.Text), canDecimalesRedondeoFormaPago)))
                    Next

                    ' The total is assigned as text and then passed through TextoSQL so it is
                    ' shown in the control's own format before CalcularVuelto reads the totals.
                    TxtTotalFormaPago.Text = importeIngresado
                    TxtTotalFormaPago.TextoSQL(TxtTotalFormaPago.Text)
                    CalcularVuelto()


                Else

                    ' Answering No only deselects the grid row, and nothing is deleted.
                    Me.dgFormaPago.UnSelect(linea)

                End If
                ' Whatever the answer, all edit flags are dropped and every panel is cleared, so a
                ' half-started edit is abandoned.
                modificarFormaPago = False
                modificarCheque = False
                modificarTarjeta = False
                modificarNotaCredito = False
                modificarRetencion = False
                limpiarFormaDePago()
                LimpiarCheque()
                LimpiarTarjeta()
                LimpiarNotaCredito()
                LimpiarRetencion()

        End Select

        MostrarDataGridFormaPago()
        TextBox5.Focus()
        ' The delete button stays disabled until a line is selected again.
        cmdEliminaFormaPago.Enabled = False


    End Sub
    ''' <summary>
    ''' Resets the payment-line editing controls. A Tag of 0 means no code is chosen, and an empty
    ''' Text means no entry.
    ''' </summary>
    Private Sub limpiarFormaDePago()

        TextBox5.Tag = 0
        TextBox5.Text = ""

        TextBox24.Tag = 0
        TextBox24.Text = ""

        Label55.Text = ""
        Label60.Text = ""
        TxtMoneda36.Text = ""
        TxtMoneda34.Text = ""
        TxtMoneda32.Text = ""

        TextBox1.Text = ""
        TextBox1.Tag = 0
        TextBox2.Text = ""
        TextBox2.Tag = 0
        Label2.Text = ""

    End Sub

    ''' <summary>
    ''' Public entry point for starting a new payment line with empty controls and focus on the type
    ''' box.
    ''' </summary>
    Public Sub agregarNuevaFormaPago()

        limpiarFormaDePago()

        TextBox5.Focus()

    End Sub

    ''' <summary>
    ''' Adds the raw IMPORTE strings without any currency conversion. Its local importeIngresado
    ''' shadows the field, so the field is not changed. An empty IMPORTE makes CDec throw.
    ''' </summary>
    Private Sub MakeTotalesFormaPago()

        Dim rowCount As Int32
        Dim importeIngresado As Decimal

        importeIngresado = 0

        For rowCount = 1 To detFormaPago.Rows.Count

            importeIngresado = importeIngresado + CDec(detFormaPago.Rows(rowCount - 1)("IMPORTE"))

        Next

        TxtTotalFormaPago.TextoSQL(importeIngresado)

    End Sub


    ''' <summary>
    ''' Besides clearing part of the editing controls, it empties detFormaPago and unbinds the grid.
    ''' The grid then needs a table style and a data source again before it can show lines.
    ''' </summary>
    Private Sub limpiarDetalleFormaPago()

        TextBox5.Tag = 0
        TextBox5.Text = ""

        Label60.Text = ""
        TxtMoneda32.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Tag = 0
        TextBox2.Text = ""
        Label2.Text = ""
        detFormaPago.Rows.Clear()
        dgFormaPago.TableStyles.Clear()
        dgFormaPago.DataSource = Nothing

    End Sub

End Class
End Namespace
