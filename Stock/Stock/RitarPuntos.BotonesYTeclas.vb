' Implements the form for withdrawing (redeeming) customer points, wiring its keyboard, mouse and
' button events. A stored record is read through sentPuntos into dtDescripcion, bound onto the
' header controls to copy its values in, and its detail is then loaded by CargarDetalle. While a
' new record is being entered, branch and voucher-type validation looks up the printer and next
' voucher number for this machine. Product validation reads points through sentAjustes into
' dtDatos and the points field. The voucher-type lookup depends on codSucursalPertenece, which the
' branch field's Validated handler sets, so the branch must be validated first.
Imports System.Data.SqlClient
Imports System.Data
Imports BD.BD
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class RitarPuntos
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Data-access object for points withdrawals; supplies the header table that
    ''' AsignarDataBindsBuscar binds.
    ''' </summary>
    Dim sentPuntos As SentPuntos.Puntos
    ''' <summary>
    ''' Data-access object used here only for product data when a detail barcode is validated.
    ''' </summary>
    Dim sentAjustes As SentAjustes.Ajustes

    ''' <summary>
    ''' Header row(s) of the loaded withdrawal; every header control is bound to its columns by
    ''' name.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Product row read when a barcode is validated; column 0 of row 0 feeds the description,
    ''' currency and points fields.
    ''' </summary>
    Dim dtDatos As DataTable
    ''' <summary>
    ''' Decimal count passed to the report query when the voucher is printed.
    ''' </summary>
    Dim Candecimales As Integer
    ''' <summary>
    ''' Branch code used in every DETPC lookup for printer, last number and range; stays 0 until
    ''' TextBox2 is validated with text.
    ''' </summary>
    Dim codSucursalPertenece As Long

    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox

#End Region

#Region " Grilla Carga Automatica "

#End Region

#Region " Campos del Registro Cargado "

    ''' <summary>
    ''' The record number is read from TextBox1.Text, so it must hold the wanted record before this
    ''' is called.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        'Funcion Cargar_Campos() 'Se Carga en el data-Binding
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Empties the previous table before the variable is replaced by the fresh result.
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentPuntos.DsRecorrerDescripcionRetirar(Val(TextBox1.Text))

        ' Code fields keep the visible number in Text and the internal key in Tag; later lookups
        ' such as the DETPC queries read Tag.
        With TextBox2
            .DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            .DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        End With
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        With TextBox3
            .DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            .DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        End With
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCANJEPUNTOS"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHARETIRO"))

        With TextBox7
            .DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
            .DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        End With
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "SALDOPUNTOS"))
        ' Called after the balance binding so the points field's decimal setting applies to the
        ' bound value.
        DecimalMoneda()

        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))

        'DECIMALES DEL PRECIO
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        ' After the values have been pushed into the controls the bindings are cleared again, then
        ' the detail lines of the same record are loaded.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        CargarDetalle()
    End Sub

#End Region

#Region " Funciones Propias "

    Private Sub ImprimirComprobante()
        Dim resp As DialogResult
        ' 36 is Yes/No buttons plus the question icon; the MsgBox result compares equal to
        ' DialogResult.Yes because both use the value 6.
        resp = MsgBox("¿Desea imprimir este comprobante?", 36, "Ajuste")
        If resp = DialogResult.Yes Then
            reporte = New Reportes.impCanjePuntos
            ' The report's data comes from the record number in TextBox1 and the current decimal
            ' count.
            reporte.SetDataSource(informe.ImpRetirarPuntos(Val(TextBox1.Text), Candecimales))

            ' The viewer opens non-modally and maximized, so the form stays usable while the
            ' report is shown.
            Ver = New VerInformes
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If
    End Sub


    Private Sub MonedaPredeterminada()

    End Sub

    Private Sub DecimalMoneda()
    End Sub

    Private Sub MonedaCotizacion()
    End Sub

    Private Sub CotizacionMonedaProducto()

    End Sub

    Public Sub DecimalCotizacionProducto()
        ' Reads the DECIMALES column of the product's currency; it uses TextBox10.Tag, so the
        ' currency code must be stored there first, as TextBox9_Validated does.
        If (funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo)) Then
            ' When the lookup succeeds the points field takes the shared import-decimals setting,
            ' otherwise it shows whole numbers.
            TxtMoneda19.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda19.TxtMonedaDecimales = 0
        End If
    End Sub

#End Region

#Region " Funciones Herencia "

    ''' <summary>
    ''' The toolbar handlers only forward to the shared record-navigation and editing routines; all
    ''' behaviour lives in those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Clicking the highlighted add image sends the same "linea" signal to txtFocus as pressing
    ''' Enter in the points fields, so both routes share one handler.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Each image button is a pair of picture boxes: moving over the normal one swaps in the
    ''' highlighted one, and leaving the highlighted one swaps back. Only the highlighted ones react
    ''' to clicks.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

#End Region

#Region " KeyPress de Controles "

    ''' <summary>
    ''' Enter moves to the next field; the asterisk key (42) opens the customer search, which also
    ''' shows RUC and cédula columns.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox5.Focus()
            Case 42
                Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
                ' A key of "0" means the search was closed without a choice, so the fields keep
                ' their earlier values.
                If (Campo_clave_tablas <> "0") Then
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                    Label29.Text = Campo_descripcion_tablas
                End If
                ' Marking the asterisk handled keeps it from being typed into the code field.
                e.Handled = True
        End Select
        ' A null character is swallowed so it never reaches the text.
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox3.Focus()
            Case 42
                ' Branch search; the chosen key goes to Tag, the number to Text and the name to
                ' Label1, the same layout the bindings use.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If (Campo_clave_tablas <> "0") Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label1.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Textbox4.Focus()
            Case 42
                ' Voucher-type search; the chosen type's key in Tag drives the printer and
                ' numbering lookup in TextBox3_Validated.
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If (Campo_clave_tablas <> "0") Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter walks the header fields in order: branch, voucher type, number, date, customer.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox4.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Fecha1.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox7.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The product search only opens while saving is enabled, and it lists active promotional
    ''' products only, matching the filter used in TextBox9_Validated.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Select Case Asc(e.KeyChar)
            Case 42
                If cmdGrabar.Enabled = True Then
                    Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND PROMO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                    If (Campo_clave_tablas <> 0) Then
                        TextBox9.Tag = Campo_clave_tablas
                        TextBox9.Text = Campo_numero_tablas
                        TextBox10.Text = Campo_descripcion_tablas
                    End If
                End If
                e.Handled = True
            ' Enter from the barcode skips the description and goes straight to the quantity
            ' field.
            Case Keys.Enter
                TxtMoneda3.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TxtMoneda3.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TxtMoneda3.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TxtMoneda19.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the points field hands control to txtFocus with the "linea" signal, the step that
    ''' ends entry of a detail line.
    ''' </summary>
    Private Sub txtmoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                txtFocus.Text = "linea"
                txtFocus.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                txtFocus.Text = "linea"
                txtFocus.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region " KeyDown de Controles "

    ''' <summary>
    ''' Up/Down move through the detail fields as a loop: barcode, quantity, points, then back to
    ''' the barcode.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda19.Focus()
        End Select
    End Sub

    Private Sub txtmoneda19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda19.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Textbox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Textbox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Textbox4.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from the customer field leaves the header and goes to txtFocus; Up from the branch
    ''' field wraps to the customer field.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                txtFocus.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

#End Region

#Region " Validated de Controles "

    ''' <summary>
    ''' Resolves the barcode to a product key, limited to active promotional products of this
    ''' company, then fills description, currency and points.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1 AND PROMO = 1")
            If (Val(TextBox9.Tag) <> 0) Then
                ' A nonzero key is taken to mean that ProductoDatos returns at least one row,
                ' since row 0 is read directly.
                dtDatos = sentAjustes.ProductoDatos(CType(TextBox9.Tag, Long))
                TextBox10.Text = CStr(dtDatos.Rows(0)("DESPRODUCTO"))
                ' The currency code is stored before DecimalCotizacionProducto runs because that
                ' routine reads it from TextBox10.Tag.
                TextBox10.Tag = dtDatos.Rows(0)("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                ' Points are read as a Decimal, then turned into text for the currency field.
                TxtMoneda19.Text = CStr(CDec(dtDatos.Rows(0)("PUNTAJE")))

                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
            Else
                Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            ' An empty barcode counts as the end of detail entry: the line is cleared and focus
            ' jumps to the save button.
            limpiarDetalle()
            cmdGrabar.Focus()
        End If
    End Sub

    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        ' Today's date is rebuilt from funFecha's text and moved back StockDias days.
        Dim fechaActual As DateTime
        fechaActual = CType(funFecha(), Date)
        fechaActual = fechaActual.AddDays(0 - StockDias)
    End Sub

    ''' <summary>
    ''' Builds today's date as zero-padded day/month/year text; converting it back to a Date relies
    ''' on the current culture reading day first.
    ''' </summary>
    Private Function funFecha() As String
        Dim aux As String
        aux = Format(Now, "dd")
        aux = aux & "/" & Format(Now, "MM")
        aux = aux & "/" & Format(Now, "yyyy")
        Return aux
    End Function

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The validation helper receives the save button, the code box and its label, and its
        ' returned message is shown in the popup.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label1, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

        If TextBox2.Text <> "" Then
            ' The branch used for numbering comes from the global SucCodigo, not from the code
            ' typed in TextBox2.
            codSucursalPertenece = CType(SucCodigo, Long)
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)

        ' Numbering runs only while a record is being edited, the type field is editable and the
        ' save caption is not the modify-save text, so existing records keep their number.
        If ((cmdGrabar.Enabled = True And TextBox3.ReadOnly = False) And cmdGrabar.Text <> "&Grabar Mod.") Then
            If (Not TextBox3.Tag = 0) Then
                nomImpresora = ""
                Try

                    ' Printer name, last number and upper range are all read from the DETPC row
                    ' for this branch, voucher type and this machine's IP.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If (funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)) Then
                        Textbox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        Textbox4.Text = ""
                    End If

                    ' Next number is last plus one, cleared when it passes RANGO2; e.g. last 150
                    ' with range 200 gives 151, but last 200 gives 201, which exceeds 200 and
                    ' leaves the field empty.
                    If (Textbox4.Text <> "") Then
                        Textbox4.Text = Val(Textbox4.Text) + 1
                        If (Val(Textbox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)) Then
                            Textbox4.Text = ""
                        End If
                    End If
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora y " & _
                    "el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Textbox4.Text = ""
                Finally
                    If (Textbox4.Text = "") Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                    Else
                        If (nomImpresora = "" Or nomImpresora = "0") Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            ' A PrintDocument is created only to test the printer name with
                            ' PrinterSettings.IsValid, then disposed straight away.
                            Dim docToPrint As New System.Drawing.Printing.PrintDocument
                            docToPrint.PrinterSettings.PrinterName = nomImpresora
                            If Not docToPrint.PrinterSettings.IsValid Then
                                Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            docToPrint.Dispose()
                        End If
                    End If
                End Try
            Else
                ' With no voucher type chosen the printer and number are cleared so no stale
                ' number from another type remains.
                nomImpresora = ""
                Textbox4.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox4.Validated
        If (cmdGrabar.Enabled = True) Then
            ' A number already stored in AJUSTE for the same voucher type is rejected; the field
            ' is cleared and keeps focus until a free number is entered.
            If (funcion.Validar_Tabla("CODAJUSTE", "AJUSTE", "CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMAJUSTE", Textbox4.Text, EmpCodigo) > 0) Then
                Mensaje("Número de comprobante ya existe", WinPopup1)
                Textbox4.Text = ""
                Textbox4.Focus()
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
