Imports Funcion.Funciones
Imports Funcion.Formatos
Imports Funcion.Sistema
Imports BD.Config
Imports BD.DataSetReportes
Imports BD.Configuracion
Imports BD.FirmaDigital
Imports BD.XML
Imports Impresiones.Impresiones
Imports Stock.Limite_de_Credito
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports SentInformes.Informes
Imports Stock.SentVenta
Imports WinPopup

Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads a number of days from a modal dialog, resets the installment count to zero, and sets
    ''' TextBox22 to the date in TextBox5 plus those days; for example, 10 days from 01/03 gives
    ''' 11/03.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim oFrmVence As New frmVencimiento
        oFrmVence.TextBox19.Focus()
        oFrmVence.ShowDialog()
        ' Val returns 0 for empty or non-numeric text, so the due date then equals the document
        ' date.
        frecuencia = Val(oFrmVence.TextBox19.Text)
        oFrmVence.Dispose()
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        ' CDate raises an exception if TextBox5 does not hold a valid date.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub
    ''' <summary>
    ''' Works like CargarVencimiento but takes the day count from TextBox26 instead of a dialog.
    ''' </summary>
    Private Sub CargarPrimerVencimiento()
        frecuencia = Val(TextBox26.Text)
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub
    ''' <summary>
    ''' Passes the product code to the stock dialog through its Tag; the function sets no return
    ''' value.
    ''' </summary>
    Function verexistencias(ByVal codigo_producto As Long)
        Dim ofrmexistencias As New existencias
        ofrmexistencias.Tag = codigo_producto
        ofrmexistencias.ShowDialog()
        ofrmexistencias.Dispose()
    End Function
    ''' <summary>
    ''' Prints only when the user answers Yes, and resolves the printer before printing.
    ''' </summary>
    Private Sub ImprimirRemision()
        Dim oFrmMsg As New frmMensaje
        oFrmMsg.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        oFrmMsg.ShowDialog()
        If oFrmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' The printer is looked up only while nomImpresora is empty, so a name found earlier
            ' is reused; the lookup uses the document type, machine IP, company and branch, and
            ' the last row read wins.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(txtTipoComprobante.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch
                    Finally
                        ' Closes the reader even when reading fails; read and lookup errors are
                        ' swallowed, so the empty-printer message below is shown instead.
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impremision(nomImpresora)
            End If
        End If
        oFrmMsg.Dispose()
    End Sub
    ''' <summary>
    ''' Prints the remission note on the named printer, using the report schema DsInforme.xsd from
    ''' the application folder.
    ''' </summary>
    Sub Impremision(ByVal nomImpresora As String)
        Dim oFun As New Funcion.Sistema
        Dim oInf As New SentInformes.Informes
        Dim oRpt As New impRemision
        Dim rutadsx As String
        Dim oFrm As Remision
        Try
        rutadsx = oFun.AppPath
        Try
            ' When the path ends in "bin", that folder is stripped, so "C:\App\bin" becomes
            ' "C:\App" and the schema path becomes "C:\App\DsInforme.xsd".
            Dim Prueba As String = rutadsx.Substring(rutadsx.Length - 3, 3)
            If Prueba = "bin" Then
                rutadsx = rutadsx.Substring(0, rutadsx.Length - 4)
            End If
        Finally
        End Try
        rutadsx = rutadsx & "\DsInforme.xsd"
        ' The table must be created before it is filled; the Remision dialog receives the same
        ' DataTable through Tag before the report reads it, so the report uses the table as it
        ' stands after the dialog closes.
        MakeTableRemision()
        MakeDataSetRemision()
        oFrm = New Remision
        oFrm.Tag = detRemision
        oFrm.ShowDialog()
        oFrm.Dispose()
        ' The report data combines company and branch, the document number in TextBox1, the
        ' decimal count and the remission rows.
        oRpt.SetDataSource(oInf.ImpRemision(rutadsx, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, detRemision))
        oRpt.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy; start and end page 0 print the whole report.
        oRpt.PrintToPrinter(1, False, 0, 0)
        Finally
            ' The report is closed and disposed whether or not printing succeeds; any exception
            ' still reaches the caller.
            oRpt.Close()
            oRpt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds detRemision from scratch on every call, discarding rows from any earlier print;
    ''' Cantidad is stored as String here.
    ''' </summary>
    Private Sub MakeTableRemision()
        Dim oColLin As DataColumn
        Dim oColCodigo As DataColumn
        Dim oColImporte As DataColumn
        Dim oColDescripcion As DataColumn
        Dim oColCantidad As DataColumn
        Dim oColAnulado As DataColumn
        Dim oColCodCteProducto As DataColumn
        detRemision = New DataTable("detRemision")
        oColLin = New DataColumn("Lin", GetType(Long))
        oColCodigo = New DataColumn("Codigo", GetType(String))
        oColCodCteProducto = New DataColumn("CodProducto", GetType(Long))
        oColDescripcion = New DataColumn("Descripcion", GetType(String))
        oColCantidad = New DataColumn("Cantidad", GetType(String))
        oColAnulado = New DataColumn("Eliminado", GetType(Short))
        detRemision.Columns.Add(oColLin)
        detRemision.Columns.Add(oColCodigo)
        detRemision.Columns.Add(oColDescripcion)
        detRemision.Columns.Add(oColCantidad)
        detRemision.Columns.Add(oColAnulado)
        detRemision.Columns.Add(oColCodCteProducto)
    End Sub
    ''' <summary>
    ''' Copies every detVentas row one to one into detRemision, numbering Lin from 1; with 3 sale
    ''' rows Lin becomes 1, 2, 3. Rows flagged Eliminado are copied with their flag rather than
    ''' skipped.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        Dim oRow As DataRow
        Dim cantFilas As Integer
        Dim i As Integer
        Dim nroFila As Integer

        cantFilas = detVentas.Rows.Count
        For i = 1 To cantFilas
            ' Because MakeTableRemision has just emptied the table, nroFila equals i; without that
            ' call, rows would be appended to the old table.
            nroFila = detRemision.Rows.Count + 1
            oRow = detRemision.NewRow
            oRow("Lin") = nroFila
            ' The row is added first and then filled by index, so nroFila - 1 points at the row
            ' just added.
            detRemision.Rows.Add(oRow)
            detRemision.Rows(nroFila - 1).Item("Codigo") = detVentas.Rows(i - 1).Item("Codigo")
            detRemision.Rows(nroFila - 1).Item("Descripcion") = detVentas.Rows(i - 1).Item("Descripcion")
            detRemision.Rows(nroFila - 1).Item("Cantidad") = detVentas.Rows(i - 1).Item("Cantidad")
            detRemision.Rows(nroFila - 1).Item("Eliminado") = detVentas.Rows(i - 1).Item("Eliminado")
            detRemision.Rows(nroFila - 1).Item("CodProducto") = detVentas.Rows(i - 1).Item("CodProducto")
        Next
    End Sub
    ''' <summary>
    ''' Enter jumps to TextBox29; a null character is swallowed.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then
            TextBox29.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up arrow goes to TextBox18 and down arrow to TextBox29.
    ''' </summary>
    Private Sub TxtMoneda27_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox18.Focus()
            Case 40
                TextBox29.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Runs only while saving is enabled, the save button reads "&amp;Grabar" and the commission
    ''' field is not empty; the client number is uppercased and looked up, and an empty value shows
    ''' a message and returns focus.
    ''' </summary>
    Private Sub textbox29_Validated(sender As Object, e As EventArgs) Handles TextBox29.Validated
        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then
                TextBox29.Text = TextBox29.Text.ToUpper()
                Label47.Text = ""
                If TextBox29.Text <> "" Then
                    ' Tag holds the internal client key (0 when not found); the name label is
                    ' filled only for a found key, so an unknown number just leaves it blank
                    ' without a message.
                    TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)
                    If TextBox29.Tag > 0 Then
                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)
                    End If
                Else
                    Mensaje("Debe cargar un Profesional asignado")
                    TextBox29.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub textbox29_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda27.Focus()
            Case 40
                TextBox18.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Only characters found in StringCadena are accepted; the others are suppressed.
    ''' </summary>
    Private Sub textbox29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 13 Then
                TextBox18.Focus()
            End If
            If Key = 42 Then
                ' buscar_tabla returns the chosen key in Campo_clave_tablas; 0 means nothing was
                ' chosen, so the field and label are cleared.
                buscar_tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                If Campo_clave_tablas = 0 Then
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Label47.Text = ""
                Else
                    TextBox29.Tag = Campo_clave_tablas
                    TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' For each sale row, applies the payment-condition percentage porcen to the gross price,
    ''' removes VAT when TextBox11 is 1 and the row has VAT, then subtracts the commission
    ''' percentage, rounding each step to canDecimales. Example: gross 121, porcen 10, 2 decimals
    ''' gives 108.90; with VAT 21 this becomes 90.00; a commission of 5 leaves 85.50.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        ' CDec raises an exception if TxtMoneda27 is empty or not numeric.
        porcenComision = CDec(TxtMoneda27.Text)
        Dim i As Integer
        If detVentas.Rows.Count > 0 Then
            Dim oViasPago As Boolean = True
            Dim porcenPropio As Decimal
            Dim codProducto As Long
            Dim cantidadVendida As Decimal
            Dim precioBruto As Decimal
            Dim precioNeto As Decimal
            Dim montoDesc As Decimal
            Dim estado As Long

            For i = 0 To detVentas.Rows.Count - 1
                codProducto = detVentas.Rows(i).Item("codproducto")
                estado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codProducto, EmpCodigo)
                cantidadVendida = detVentas.Rows(i).Item("cantidad")
                precioBruto = detVentas.Rows(i).Item("precioventabruto")
                ' Starting from the gross price each time means repeated runs do not compound the
                ' discount.
                montoDesc = precioBruto * porcen / 100
                montoDesc = Math.Round(montoDesc, canDecimales)
                detVentas.Rows(i).Item("precioventaneto") = detVentas.Rows(i).Item("precioventabruto") - montoDesc
                precioNeto = detVentas.Rows(i).Item("precioventaneto")
                If detVentas.Rows(i).Item("iva") > 0 Then
                    ' The text is compared numerically with 1, so non-numeric text in TextBox11
                    ' raises a conversion error.
                    If TextBox11.Text = 1 Then
                        precioNeto = detVentas.Rows(i).Item("precioventaneto")
                        porcenPropio = detVentas.Rows(i).Item("poriva")
                        ' Dividing by (100 + rate) / 100 removes VAT included in the price; for
                        ' example, 108.90 / 1.21 = 90.00.
                        precioNeto = Math.Round(precioNeto / ((100 + porcenPropio) / 100), canDecimales)
                        detVentas.Rows(i).Item("precioventaneto") = precioNeto
                    End If
                End If
                ' The commission is taken after any VAT removal, so it applies to the net-of-VAT
                ' price when that step ran.
                montoDesc = precioNeto * porcenComision / 100
                montoDesc = Math.Round(montoDesc, canDecimales)
                precioNeto -= montoDesc
                detVentas.Rows(i).Item("precioventaneto") = precioNeto
            Next
        End If
    End Sub
    ''' <summary>
    ''' Repaints the form and keeps the names of both chosen colors in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' sino is cleared first, so closing the dialog without typing leaves it empty; the answer is
    ''' trimmed and uppercased.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim oFrmMsg As New frmMensajeImprimeDesc
        sino = ""
        oFrmMsg.TextBox19.Focus()
        oFrmMsg.ShowDialog()
        sino = oFrmMsg.TextBox19.Text.Trim.ToUpper
        oFrmMsg.Dispose()
    End Sub
    ''' <summary>
    ''' Asks whether to invoice despite insufficient stock; the uppercased reply is left in sino for
    ''' the caller.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim oFrmMsg As New frmMensajeSiNo
        sino = ""
        oFrmMsg.TextBox19.Focus()
        oFrmMsg.Text = "ADVERTENCIA"
        oFrmMsg.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        oFrmMsg.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        oFrmMsg.ShowDialog()
        sino = oFrmMsg.TextBox19.Text.Trim.ToUpper
        oFrmMsg.Dispose()
    End Sub
    ''' <summary>
    ''' Same pattern with an orange header, asking whether to add bonus products for an item already
    ''' entered; the reply goes to sino.
    ''' </summary>
    Private Sub bonificacion()
        Dim oFrmMsg As New frmMensajeSiNo
        oFrmMsg.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        oFrmMsg.TextBox19.Focus()
        oFrmMsg.Text = "ADVERTENCIA "
        oFrmMsg.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        oFrmMsg.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        oFrmMsg.ShowDialog()
        sino = oFrmMsg.TextBox19.Text.Trim.ToUpper
        oFrmMsg.Dispose()
    End Sub

    ''' <summary>
    ''' '*' opens a route search whose results arrive in campo_clave_tablas, campo_numero_tablas and
    ''' campo_descripcion_tablas; a key of 0 leaves the previous values untouched.
    ''' </summary>
    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then
            TextBox7.Focus()
        End If
        If Key = 42 Then
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox20.Tag = campo_clave_tablas
                TextBox20.Text = campo_numero_tablas
                Label36.Text = campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Checks the price list number and stores its key in listaprecio only when found; unlike the
    ''' driver field, focus stays where it is on failure.
    ''' </summary>
    Private Sub TextBox21_Validated(sender As Object, e As EventArgs) Handles TextBox21.Validated
        If Me.cmdGrabar.Enabled = True Then
            Label39.Text = ""
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Dim var As String = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
                Label39.Text = var
                listaprecio = TextBox21.Tag
            End If
        End If
    End Sub
    ''' <summary>
    ''' The price-list search opens only when the field is editable.
    ''' </summary>
    Private Sub TextBox21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then
            TextBox23.Focus()
        End If
        If Key = 42 And Not TextBox21.ReadOnly Then
            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' An empty discount becomes 0; values outside 0 to 100 show a message and return focus. Val
    ''' reads non-numeric text as 0, which passes the check.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(sender As Object, e As EventArgs) Handles TxtMoneda29.Validated
        If TxtMoneda29.Text = "" Then
            TxtMoneda29.Text = 0
        End If
        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Calls MoverLinea with True when the field gains focus and False when it loses it.
    ''' </summary>
    Private Sub TxtMoneda29_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda29.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda29_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TxtMoneda29_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox9.Focus()
            Case 40
                TxtMoneda4.Focus()
            Case 37
                TxtMoneda3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Accepts digits, '/', Backspace, Enter and '*'; Enter moves to TxtMoneda30.
    ''' </summary>
    Private Sub TxtMoneda29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        Dim Validos As Object
        Validos = "0123456789/" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"
        If InStr(Validos, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 13 Then
                TxtMoneda30.Focus()
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda30_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda30_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    ''' <summary>
    ''' Same character filter as TxtMoneda29, but Enter moves on to TxtMoneda4.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        Dim Validos As Object
        Validos = "0123456789/" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"
        If InStr(Validos, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Left arrow (37) goes back to TxtMoneda29.
    ''' </summary>
    Private Sub TxtMoneda30_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox9.Focus()
            Case 40
                TxtMoneda4.Focus()
            Case 37
                TxtMoneda29.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Looks up the driver number; when it is not found, a message is shown and focus is returned
    ''' so the user must correct it.
    ''' </summary>
    Private Sub TextBox23_Validated(sender As Object, e As EventArgs) Handles TextBox23.Validated
        If Me.cmdGrabar.Enabled = True Then
            Dim chofer As String
            Label41.Text = ""
            TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
            If TextBox23.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox23.Focus()
            Else
                chofer = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                Label41.Text = chofer
            End If
        End If
    End Sub
    Private Sub TextBox21_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox7.Focus()
            Case 40
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox20_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case 38
                txtCliente.Focus()
            Case 40
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox23_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox18.Focus()
            Case 40
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' '*' opens the driver search; a selection fills the key, number and name, and a cancelled
    ''' search changes nothing.
    ''' </summary>
    Private Sub TextBox23_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then
            TextBox9.Focus()
        End If
        If Key = 42 Then
            Buscar_Tabla_Ultimo("choferes", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox23.Tag = campo_clave_tablas
                TextBox23.Text = campo_numero_tablas
                Label41.Text = campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter sets focus to txtCliente and then immediately to TextBox4, so focus ends on TextBox4.
    ''' </summary>
    Private Sub TextBox24_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then
            txtCliente.Focus()
            TextBox4.Focus()
        End If
        If Key = 42 And Not TextBox24.ReadOnly Then
            ' The payment-condition search also shows the PORCENTAJE column.
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox24.Tag = campo_clave_tablas
                TextBox24.Text = campo_numero_tablas
                Label43.Text = campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox24_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox5.Focus()
            Case 40
                txtCliente.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Runs even when saving is disabled; a found condition sets porcen, which descuentaPrecioNeto
    ''' later applies, while a failed lookup leaves the previous porcen in place.
    ''' </summary>
    Private Sub TextBox24_Validated(sender As Object, e As EventArgs) Handles TextBox24.Validated
        TextBox24.Text = TextBox24.Text.ToUpper()
        Label43.Text = ""
        TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
        If TextBox24.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
        Else
            Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
            porcen = sentFuncion.TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
        End If
    End Sub
    ''' <summary>
    ''' Printing needs a saved document number in TextBox1; the document type is revalidated first,
    ''' and both branches use the same report name, with non-TIK documents also getting 16 lines.
    ''' </summary>
    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        Dim oFrmMsg As EventArgs
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            txtTipoComprobante_Validated(Me, oFrmMsg)
            If txtTipoComprobante.Text = "TIK" Then
                nombrereport = "impFacturaNuevoFormatoContinuo"
                Imprimir()
            Else
                nombrereport = "impFacturaNuevoFormatoContinuo"
                cantidadLineas = 16
                ImprimirComprobante()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Product search keyed by barcode, with extra columns for the original code and the entry date
    ''' in dd/mm/yyyy format (style 103).
    ''' </summary>
    Private Sub consultaproductos()
        Buscar_TablaF9("PRODUCTOS",
                       "DESPRODUCTO",
                       "CODPRODUCTO",
                       "CODIGOBARRA",
                       "Buscar Productos",
                       "",
                       "",
                       "",
                       "ISNULL(CODIGOORIGINAL,'') ",
                       "Código Original",
                       "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')",
                       "Ingreso",
                       "",
                       "",
                       "",
                       "",
                       "",
                       1)
    End Sub
    Private Sub ConsultaPro_Click(sender As Object, e As EventArgs) Handles ConsultaPro.Click
        consultaproductos()
    End Sub
    Private Sub ConsultaCli_Click(sender As Object, e As EventArgs) Handles ConsultaCli.Click
        consultaClientes()
    End Sub
    ''' <summary>
    ''' Only displays the client list; an OK result is not acted on.
    ''' </summary>
    Private Sub consultaClientes()
        Dim olistClient As New Cliente
        olistClient.ShowDialog()
        If olistClient.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        olistClient.Dispose()
    End Sub
    ''' <summary>
    ''' Opens the same client list as consultaClientes and does nothing further with the result.
    ''' </summary>
    Private Sub consultaExtracto()
        Dim olistClient As New Cliente
        olistClient.ShowDialog()
        If olistClient.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        olistClient.Dispose()
    End Sub
    ''' <summary>
    ''' Function-key shortcuts: F1 saves when the save button has a caption, F2 prints, F3 opens
    ''' clients, F4 triggers the mail link, F5 prints a draft and F6 runs Button1; handlers receive
    ''' Nothing as their EventArgs.
    ''' </summary>
    Private Sub Ventas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = 112 And cmdGrabar.Text <> "" Then
            Dim oFrmMsg As EventArgs
            cmdGrabar_Click(Me, oFrmMsg)
        End If
        If e.KeyCode = 113 Then
            Dim oFrmMsg As EventArgs
            cmdImprimir_Click(Me, oFrmMsg)
        End If
        If e.KeyCode = 114 Then
            Dim oFrmMsg As EventArgs
            ConsultaCli_Click(Me, oFrmMsg)
        End If
        If e.KeyCode = 115 Then
            correoCliente.LinkLabel1_LinkClicked(Nothing, Nothing)
        End If
        If e.KeyCode = 116 Then
            Dim oFrmMsg As EventArgs
            cmdImpBorrador_Click(Me, oFrmMsg)
        End If
        If e.KeyCode = Keys.F6 Then
            Dim oFrmMsg As EventArgs
            Button1_Click(Me, oFrmMsg)
        End If
    End Sub

    ''' <summary>
    ''' Accepts only digits, Enter and Backspace; Enter moves to the due date.
    ''' </summary>
    Private Sub TextBox26_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        Dim Validos As Object
        Validos = "0123456789" & Chr(Keys.Enter) & Chr(Keys.Back)
        If InStr(Validos, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 13 Then
                TextBox22.Focus()
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox26_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case 38
                NumericUpDown1.Focus()
            Case 40
                TextBox22.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Recomputes the due date only for a positive day count; for example, 30 days from 01/03 gives
    ''' 31/03, while 0 or empty leaves TextBox22 unchanged.
    ''' </summary>
    Private Sub TextBox26_Validated(sender As Object, e As EventArgs) Handles TextBox26.Validated
        If TextBox26.Text.Length > 0 Then
            If Val(TextBox26.Text) > 0 Then
                TextBox22.Text = CDate(TextBox5.Text).AddDays(Val(TextBox26.Text))
            End If
        End If
    End Sub

End Class
End Namespace
