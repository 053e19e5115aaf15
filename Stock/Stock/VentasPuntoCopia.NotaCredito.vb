Imports System.Data.SqlClient
Imports System.DateTime
Imports Funcion
Imports stock.VentasPunto
Imports vb = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Windows.Forms.Control
Imports System.Data.OleDb

Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

    'Función para cargar las notas de crédito
    Private Sub CargarNotaCredito()

        dtNotaCredito.Rows.Clear()
        Dim numCodPc As Long = sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & vb.Val(TextBox1.Text) & " --", vb.Val(TextBox1.Text), EmpCodigo)
        Dim dr As SqlDataReader = sentVentasPunto.DsRecorrerNotaCredito(numCodPc)

        With dr
            Try
                Do Until Not .Read
                    lineaCobro = .Item("CODFORMACOBRO")
                    NumNotaCredito = .Item("NUMNOTACREDITO")
                    'Obtenemos el codigo del Comprobante.
                    auxtipocomprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox23.Text, EmpCodigo)
                    MakeDatasetNotaCredito()
                Loop

                dgNotaCredito.CaptionText = "Notas de Crédito"

            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                .Close()

                MakeStyleNotaCredito()
                MostrarDataGridCaja()
            End Try
        End With
    End Sub

    'Función para dar formato a la tabla que maneja los datos del data grid
    Private Sub MakeTableNotaCredito()

        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()

        Dim keys(1) As DataColumn

        Dim colLinea = New DataColumn("Linea", GetType(System.Int32))
        Dim colComprobante = New DataColumn("CodComprobante", GetType(System.Int32))
        Dim colNumero = New DataColumn("Numero", GetType(System.String))


        dtNotaCredito.Columns.Add(colLinea)
        keys(0) = colLinea
        dtNotaCredito.PrimaryKey = keys

        dtNotaCredito.Columns.Add(colComprobante)
        dtNotaCredito.Columns.Add(colNumero)

    End Sub

    'Función para llenar con datos la tabla que maneja los datos del data grid
    Private Sub MakeDatasetNotaCredito()


        'Si el dataGrid ya tiene la linea, se debe modificar los datos, 
        'caso contrario se debe cargar unalinea nueva.
        If modificarNotaCredito = True Then
            Dim i As Integer
            For i = 0 To dtNotaCredito.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro)("Linea") = dtNotaCredito.Rows(i)("Linea") Then
                    dtNotaCredito.Rows(i)("Numero") = NumNotaCredito
                    dtNotaCredito.Rows(i)("CodComprobante") = auxtipocomprobante

                    Exit For
                End If
            Next

        Else
            Dim numFila As Integer = dtNotaCredito.Rows.Count + 1
            Dim row As DataRow
            row = dtNotaCredito.NewRow()

            'Añadimos los datos que se requieren actualizar
            row("Linea") = lineaCobro
            dtNotaCredito.Rows.Add(row)

            dtNotaCredito.Rows(numFila - 1)("Linea") = lineaCobro
            dtNotaCredito.Rows(numFila - 1)("Numero") = NumNotaCredito
            dtNotaCredito.Rows(numFila - 1)("CodComprobante") = auxtipocomprobante


        End If
    End Sub

    'Función para dar formato a la tabla para que se visualice en el dataGrid
    Private Sub MakeStyleNotaCredito()

        Dim columnStyle As DataGridTableStyle = New DataGridTableStyle
        columnStyle.MappingName() = "dtNotaCredito" 'nombre de la tabla de donde saca la informacion 
        columnStyle.AlternatingBackColor = Color.LightGray
        Dim textCol As DataGridTextBoxColumn

        textCol = New DataGridTextBoxColumn
        textCol.MappingName() = "Linea"
        textCol.HeaderText = "Linea"
        textCol.Width = 0
        columnStyle.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName() = "Numero"
        textCol.HeaderText = "Numero"
        textCol.Width = 150
        columnStyle.GridColumnStyles.Add(textCol)


        columnStyle.SelectionBackColor = Color.PaleGreen
        dgNotaCredito.ReadOnly = True  'datagrid readonly
        dgNotaCredito.TableStyles.Clear()
        dgNotaCredito.TableStyles.Add(columnStyle)
    End Sub

    'Función que recupera todos los datos de la Nota de Credito
    Private Sub AgregarNotaCredito()

        Dim codNota As Long = 0
        Dim codDevolucion As Long = 0
        Dim tipoComprobante As String = ""

        Dim ImporteNotaCredito As String
        Dim importeTotalDevolucion As String
        Dim importeUsado As Decimal

        Dim codComprobante As Long = 0
        Dim tablaVerficandoNumTimbrado As New DataTable

        If TextBox33.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage5
            Mensaje("Ingrese un Numero")
            aceptar = False
            TextBox33.Focus()
        Else
            NumNotaCredito = TextBox33.Text
            'Obtenemos el codigo del Comprobante.
            codComprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox23.Text, EmpCodigo)

            Dim nrotimbrado As String = ""
            Dim nrotimbradodetpc As String = ""
            Dim NumDVnotacredito As String = ""


            tablaVerficandoNumTimbrado = sentVentasPunto.dtNROTIMBRADONOTADECREDITO(TextBox33.Text, SucCodigo, EmpCodigo)
            If tablaVerficandoNumTimbrado.Rows.Count > 0 Then
                Dim i As Integer = 0
                For i = 0 To tablaVerficandoNumTimbrado.Rows.Count - 1
                    nrotimbrado = tablaVerficandoNumTimbrado.Rows(i)("nrotimbrado")
                    NumDVnotacredito = tablaVerficandoNumTimbrado.Rows(i)("numdevolucion")
                    codComprobante = tablaVerficandoNumTimbrado.Rows(i)("CODCOMPROBANTE")
                    i = tablaVerficandoNumTimbrado.Rows.Count - 1
                Next
            End If


            nrotimbradodetpc = sentFuncion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODCOMPROBANTE = " & codComprobante & "  AND CODSUCURSAL = " & SucCodigo & " AND IP = '" & IpMaquina & "' AND CODEMPRESA = " & EmpCodigo & " ----------", "", EmpCodigo)

            codDevolucion = sentFuncion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION", TextBox33.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codComprobante & " ")

            'verificacion si tiene registros en cajaNotacredito
            codNota = sentFuncion.Validar_Tabla("CODFORMACOBRO", "CAJANOTACREDITO", "NUMNOTACREDITO = '" & TextBox33.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codComprobante & " ---------- ", "", EmpCodigo)

            If codDevolucion = 0 Then
                Mensaje("Esta Devolución no fue ingresada al sistema")
                aceptar = False
            Else
                importeTotalDevolucion = sentFuncion.Descripcion_Tabla("'') AS LOCO, ISNULL(TOTALDEVOLUCION,0", "DEVOLUCION", "NUMDEVOLUCION = '" & TextBox33.Text.Replace("'", "''") & "'  AND CODCOMPROBANTE = " & codComprobante & " AND CODEMPRESA = " & EmpCodigo & " ----------", "", EmpCodigo)

                'si existe registro en cajanotacredito recuperamos el importe cobrado y lo restamos con el total de la devolucion
                If codNota <> 0 Then
                    ImporteNotaCredito = sentFuncion.Descripcion_Tabla("'') AS LOCO, ISNULL(IMPORTE, 0", "CAJANOTACREDITO", "NUMNOTACREDITO = '" & TextBox33.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codComprobante & " -----", "", EmpCodigo)
                    importeUsado = CDec(importeTotalDevolucion) - CDec(ImporteNotaCredito)

                    If nrotimbradodetpc = nrotimbrado Then
                        Mensaje("La nota de crédito ya fue cancelada O Nro de timbrado No esta actualizado")
                        aceptar = False
                        Exit Sub
                    Else
                        TxtMoneda28.Text = ""
                        TxtMoneda28.Text = importeUsado
                        TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                    End If


                Else
                    TxtMoneda28.Text = ""
                    TxtMoneda28.Text = importeTotalDevolucion
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                End If

                'Verificamos que no esta repetido
                Dim i As Integer
                For i = 0 To dtNotaCredito.Rows.Count - 1
                    If NumNotaCredito = dtNotaCredito.Rows(i)("Numero") AndAlso (Not modificarNotaCredito OrElse dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtNotaCredito.Rows(i)("Linea")) Then
                        TabControl1.SelectedTab = TabPage5
                        Mensaje("Ya ha ingresado este Número")
                        aceptar = False
                        TextBox33.Focus()
                        Exit Sub
                    End If
                Next

                LimpiarNotaCredito()
                auxtipocomprobante = codComprobante
                MakeDatasetNotaCredito()
                MakeStyleNotaCredito()
                MostrarDataGridCaja()
            End If
        End If
    End Sub

    'Función para anular de los datos del dataGrid
    Private Sub EliminaNotaCredito()
        Dim i As Integer
        Dim aux As Integer
        aux = dtFormaCobro.Rows(lineaCobro)("Linea")
        For i = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(i)("Linea") = aux Then
                dtNotaCredito.Rows(i).Delete()
                Exit For
            End If
        Next

    End Sub

    'Selecciona la nota de credito para poder modificar sus datos.
    Private Sub SeleccionaNotaCredito()

        Dim rowFind As DataRow = dtNotaCredito.Rows.Find(dtFormaCobro.Rows(lineaCobro)("Linea"))
        TextBox33.Text = rowFind("Numero")

    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged
        If IsNumeric(TxtMoneda12.Text) = True Then
            importeTotal = TxtMoneda12.Text
        Else
            importeTotal = 0
        End If
    End Sub

    Private Sub MonedaPredeterminadaCobro()
        Dim dtPredeterminado As New DataSet

        Try
            dtPredeterminado = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox24.DataBindings.Clear()
            Label45.DataBindings.Clear()

            ' Mostrando los datos
            Label45.DataBindings.Add(New Binding("Text", dtPredeterminado, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", dtPredeterminado, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", dtPredeterminado, "Table.CODMONEDA"))

            codmoneda = CLng((TextBox24.Tag))
            Moneda = TextBox24.Text

            'Calculamos los decimales
            DecimalMonedaCobro()
            MonedaCotizacionCobro()

        Catch
        Finally
            If TextBox24.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")

            End If
        End Try
    End Sub

    Private Sub MonedaCotizacionCobro()
        Dim dtCotizComp As New DataSet

        Try
            dtCotizComp = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox24.Tag, TextBox5.Text)
            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()
            TxtMoneda30.DataBindings.Add(New Binding("Text", dtCotizComp, "Table.Cotizacion1Compra"))
            TxtMoneda29.DataBindings.Add(New Binding("Text", dtCotizComp, "Table.Cotizacion2Compra"))

            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()

            DecimalCotizacion()

            TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)

        Catch
            TxtMoneda30.Text = ""
            TxtMoneda29.Text = ""
        Finally
            If TxtMoneda30.Text.Length = 0 Then
                Mensaje(("No existe una cotización cargada para la fecha " & TextBox5.Text) & " , por favor ingrese una")

            End If
        End Try
    End Sub

    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox23, Label48, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "CAJA = 1 AND NUMFORCOBRO", EmpCodigo))
        codForCobro = TextBox23.Tag
        FormaCobro = TextBox23.Text.Trim

    End Sub

    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated

        ' Verificamos que el registro no este vacio
        If Not TextBox23.Text.Trim = "" Then

            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox24, Label45, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))

            If cmdSalirFormaCobro.Enabled = True Then

                If TextBox24.Text.Trim = "" Then
                    MonedaPredeterminadaCobro()
                    TxtMoneda30.Focus()
                Else
                    MonedaCotizacionCobro()
                    codmoneda = TextBox24.Tag
                    Moneda = TextBox24.Text
                    DecimalMonedaCobro()
                End If

            End If

            If Me.Moneda = TextBox6.Text Then
                TxtMoneda28.Text = Math.Round(diferencia, canDecimalesFormaCobro)
            Else
                aux = TxtMoneda1.Text
                importeAuxiliar = diferencia * aux
                If IsNumeric(TxtMoneda30.Text) AndAlso CDec(TxtMoneda30.Text) <> 0 Then
                    aux = TxtMoneda30.Text
                    TxtMoneda28.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaCobro)
                End If
            End If

            TxtMoneda28.TextoSQL(TxtMoneda28.Text)
        End If
    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox30, Label55, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo))

    End Sub

    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated

        If cmdSalirFormaCobro.Enabled = True Then
            If TextBox30.Text.Length <> 0 And TextBox27.Text.Length <> 0 Then
                TextBox30.Tag = sentFuncion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, EmpCodigo)

                If sentFuncion.Validar_Tabla_cod_string("NUMCHEQUE", "CAJACHEQUESRECIBIDOS", "CODBANCO = " & TextBox30.Tag & " AND NUMCHEQUE", TextBox27.Text.Trim, EmpCodigo) = True Then
                    Mensaje("Este Cheque ya existe en el Banco " & Label55.Text.Trim)
                    TextBox27.Focus()
                Else
                    Mensaje("Cheque nuevo")
                End If
            End If

        End If

    End Sub

    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox29, Label51, "CODESTADO", "ESTADOCHEQUE", "DESESTADO", "NUMESTADO", EmpCodigo))
    End Sub

    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        If cmdSalirFormaCobro.Enabled = True Then
            If TextBox28.Text.Trim <> "" Then
                If IsDate(TextBox28.Text.Trim) = False Then
                    Mensaje("La fecha esta mal escrita")
                    TextBox28.Text = ""
                Else

                End If
            End If
        End If
    End Sub

    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox32, Label56, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", EmpCodigo))

        codclientetarjeta = sentFuncion.Validar_Tabla("CODCLIENTE", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, EmpCodigo)
        diasVencimientoTar = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "CODCLIENTE", codclientetarjeta, EmpCodigo)
        PrimerVencimientoTarjeta()

    End Sub

    Private Sub TextBox33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.Validated

        If cmdSalirFormaCobro.Enabled = True Then
            If TextBox33.Text.Length <> 0 And TextBox23.Text.Length <> 0 Then
                'Validamos que el numero de Nota de Credito no exista
                If sentFuncion.Validar_Tabla_Sin_Empresa("NUMNOTACREDITO", "CAJANOTACREDITO", "CODFORMACOBRO = " & TextBox23.Tag & " AND NUMNOTACREDITO", TextBox33.Text.Trim) <> 0 Then
                    Mensaje("Esta Nota de Credito ya existe!")
                    TextBox33.Text = ""
                Else
                    Mensaje("Nota de Credito nueva")

                End If

                If sentFuncion.Validar_Tabla_Sin_Empresa("ESTADO", "DEVOLUCION", "NUMDEVOLUCION", TextBox33.Text.Trim) = 1 Then
                    Mensaje("La nota de crédito se encuentra anulada")
                    TextBox33.Text = ""
                    TabControl1.SelectedTab = TabPage5
                    TextBox33.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim codigoTecla As Short = Asc(e.KeyChar)
        ' Sólo ciertas teclas son válidas
        If InStr(StringCadena, Chr(codigoTecla)) = 0 Then
            codigoTecla = 0
        Else
            If codigoTecla = 13 Then
                If TextBox23.Text.Trim = "" Then
                    LimpiarFormaCobro()
                    cmdSalirFormaCobro.Focus()
                Else
                    TextBox24.Focus()
                End If
            End If
            If codigoTecla = 42 Then
                MdBuscador.Buscar_Tabla("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Buscar Forma de Cobro", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox23.Tag = MdBuscador.Campo_clave_tablas
                    TextBox23.Text = MdBuscador.Campo_numero_tablas
                    Label48.Text = MdBuscador.Campo_descripcion_tablas
                Else
                    TextBox23.Tag = 0
                    TextBox23.Text = ""
                    Label48.Text = ""
                End If
                e.Handled = True
            End If
        End If
        ' Se hace caso omiso de la entrada
        If codigoTecla = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress

        Dim codigoTecla As Short = Asc(e.KeyChar)
        ' Sólo ciertas teclas son válidas
        If InStr(StringCadena, Chr(codigoTecla)) = 0 Then
            codigoTecla = 0
        Else
            If codigoTecla = 13 Then
                TxtMoneda28.Focus()
            End If
            If codigoTecla = 42 Then
                Dim BuscarTipoDePago As New BuscarCodigo
                Dim NuevaFuncion As New Funcion.Funcion

                CodigoBus = "CODMONEDA"
                DescripcionBus = "DESMONEDA"
                NumCodigoBus = "NUMMONEDA"
                NombretablaBus = "MONEDA"
                BuscarTipoDePago.Text = "Moneda"
                BuscarTipoDePago.ShowDialog()

                If BuscarTipoDePago.DialogResult = DialogResult.OK Then
                    Dim Valores As parametros = BuscarTipoDePago.ResultadoBusqueda
                    TextBox24.Tag = Valores.CodBuscar
                    TextBox24.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Valores.CodBuscar, EmpCodigo)
                    Label45.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Valores.CodBuscar, EmpCodigo)
                End If

                BuscarTipoDePago.Dispose()
                e.Handled = True
            End If
        End If
        ' Se hace caso omiso de la entrada
        If codigoTecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim codigoTecla As Short
        codigoTecla = Asc(e.KeyChar)

        If codigoTecla = 13 Then
            TxtMoneda29.Focus()
        End If

        If codigoTecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim codigoTecla As Short
        codigoTecla = Asc(e.KeyChar)

        If codigoTecla = 13 Then
            TxtMoneda28.Focus()
        End If

        If codigoTecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim codigoTecla As Short
        codigoTecla = Asc(e.KeyChar)

        If codigoTecla = 13 Then

            Select Case TextBox23.Text.Trim
                Case "CHE"
                    TabControl1.SelectedTab = TabPage3
                    TextBox30.Focus()
                    'Cargamos los datos del Cliente como librador del Cheque
                    'tomando en cuenta que la venta es al contado
                    TextBox26.Tag = codCliente
                    TextBox26.Text = Cliente

                Case "TAR"
                    If TextBox32.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage4
                        TextBox32.Focus()
                    End If

                Case "NC"
                    If TextBox33.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage5
                        TextBox33.Focus()
                    End If

                Case "NC2"
                    If TextBox33.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage5
                        TextBox33.Focus()
                    End If

                Case Else
                    If vb.Left(TextBox23.Text.Trim, 2) = "NC" Then
                        If TextBox33.Text.Trim = "" Then
                            TabControl1.SelectedTab = TabPage5
                            TextBox33.Focus()
                        End If
                        Exit Sub
                    End If
                    LimpiarCheque()
                    LimpiarTarjeta()
                    LimpiarNotaCredito()
                    cmdAceptaFormaCobro.Focus()
            End Select
        End If

        If codigoTecla = 0 Then e.Handled = True
    End Sub


End Class
End Namespace
