' Handles the toolbar and detail-line actions of the sales quote form: cancelling or deleting a
' quote, moving through the list of quotes, and loading one quote's header and detail lines into
' the form. Navigation passes through VerificarDatos, which reloads the list dataset dsRecorrer
' only while the shared flag CargarDatos is set. It then goes through AsignarDataBinds, which
' binds the header controls to the current quote, keeps their values, drops the bindings and fills
' the detail grid through CargarDetalle. CargarDetalle uses the detail entry controls as a scratch
' area: it loads each stored line into them, appends it through MakeDataSet and clears them again.
' Deleting a detail line renumbers the Lin column of detPresupuestoVentas and recomputes the
' totals. Option Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Security.Permissions
Imports CrystalDecisions.ReportSource

Imports FnFE
Imports FnFE.etapas.FE

Namespace stock
Partial Public Class PresupuestoVentaTigre
    Inherits System.Windows.Forms.Form

#Region "Cancelar"
    ''' <summary>
    ''' Refuses to cancel while any of the detail entry fields still holds text, because a
    ''' half-entered line would be lost. Otherwise it asks for confirmation; on Yes it drops all
    ''' detail rows, clears the header and detail, re-enables the header groups and buttons, and
    ''' forces the navigation list to reload.
    ''' </summary>
    Private Sub Cancelar()
        If TextBox9.Text <> "" Or TextBox10.Text <> "" Or TxtMoneda3.Text <> "" Then
            Mensaje("No puede cancelar esta acción sin antes actualizar el detalle")
            TextBox9.Focus()
        Else
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
            ' Selecting No first makes the non-destructive answer the dialog's initially focused
            ' button.
            frm.cmdNo.Select()
            frm.ShowDialog()

            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                detPresupuestoVentas.Clear()
                Call limpiar()
                Call limpiarDetalle()
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True
                Call HabilitarBotones()
                ' CargarDatos must be set before VerificarDatos runs, otherwise VerificarDatos
                ' skips the reload and the list keeps its old rows.
                CargarDatos = True
                Call VerificarDatos()
                Me.cmdNuevo.Focus()
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' whichever answer was given.
            frm.Dispose()
        End If
    End Sub
#End Region

#Region "Eliminar"
    ''' <summary>
    ''' A quote whose CODVENTAS lookup is nonzero counts as already applied to a sale and cannot be
    ''' deleted. Any other quote is deleted after confirmation, and the form is cleared and set to
    ''' reload its list.
    ''' </summary>
    Private Sub Eliminar()
        Dim npresupuestoDetalle As String

        ' Val turns an empty or non-numeric code in TextBox1 into 0, and that number is
        ' concatenated into the WHERE text passed to Maximo.
        npresupuestoDetalle = sentFuncion.Maximo("NUMPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text) & " ")

        If sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text) & " ") <> 0 Then
            ' The sale code is queried a second time to build the message rather than reusing the
            ' earlier result.
            Mensaje("El presupuesto Nro. " & "(" & npresupuestoDetalle & ")" & " no se puede eliminar porque ya fué aplicado a la venta Nro." & sentFuncion.Maximo("CODVENTAS", "PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & Val(Me.TextBox1.Text) & " "))
        Else
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Realmente desea eliminar el presupuesto??"
            frm.ShowDialog()

            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' The delete is scoped by both the quote code and SucCodigo; only a True result
                ' clears the form.
                If sentPresupuestoVenta.eliminar(Val(Me.TextBox1.Text), SucCodigo) = True Then
                    Mensaje("Presupuesto eliminado correctamente")
                    Call limpiar()
                    ' Setting CargarDatos before VerificarDatos makes the list reload, so the
                    ' deleted quote drops out of navigation.
                    CargarDatos = True
                    Call VerificarDatos()
                    Call Me.limpiarDetalle()
                Else
                    Mensaje("El presupuesto no se ha eliminado")
                End If
            End If
            frm.Dispose()
        End If
        ' Focus goes back to the Nuevo button whatever the outcome.
        Call Me.cmdNuevo.Focus()

    End Sub
#End Region

#Region "Primero"
    ''' <summary>
    ''' Resets EstadoDetalle and runs VerificarDatos before moving, so any pending list reload
    ''' happens first. It then rebinds header and detail for row 0.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        Call VerificarDatos()
        Me.BindingContext(Me.dsRecorrer, "Table").Position = 0
        Call Me.AsignarDataBinds(dsRecorrer)
    End Sub
#End Region

#Region "Siguiente"
    Public Sub Siguiente()
        EstadoDetalle = 0
        Call VerificarDatos()
        ' The CurrencyManager keeps Position within the existing rows, so pressing Siguiente on
        ' the last quote stays there but still rebinds and reloads the detail.
        Me.BindingContext(Me.dsRecorrer, "Table").Position += 1
        Call Me.AsignarDataBinds(dsRecorrer)
    End Sub
#End Region

#Region "Anterior"
    Public Sub Anterior()
        EstadoDetalle = 0
        Call VerificarDatos()
        ' On the first row the decrement is held at 0 by the CurrencyManager, and the same quote
        ' is shown again.
        Me.BindingContext(Me.dsRecorrer, "Table").Position -= 1
        Call Me.AsignarDataBinds(dsRecorrer)
    End Sub
#End Region

#Region "Ultimo"
    Public Sub Ultimo()
        EstadoDetalle = 0
        Call VerificarDatos()
        ' Count - 1 addresses the last row; with 10 quotes loaded the position becomes 9.
        Me.BindingContext(Me.dsRecorrer, "Table").Position = Me.BindingContext(Me.dsRecorrer, "Table").Count - 1
        Call Me.AsignarDataBinds(dsRecorrer)
    End Sub
#End Region

#Region "VerificarDatos"
    ''' <summary>
    ''' Reloads the navigation dataset only when CargarDatos is True and then clears the flag. Later
    ''' navigation therefore reuses the same rows until some action sets the flag again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            ' The dataset returned here replaces the field object, so every binding must be
            ' rebuilt against the new instance, which the next line does.
            dsRecorrer = sentPresupuestoVenta.DsRecorrerCodigo(EmpCodigo, tipoPrecio, tipoventaneta)
            Call Me.AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
#End Region

#Region "AsignarDataBinds"

    ''' <summary>
    ''' Binds TextBox1 to the quote code at the current position, fetches that quote's full header
    ''' into dsMoverPresupuestoVentas and binds the header controls to it. It works out which sale
    ''' the quote was applied to, then removes all bindings so the controls keep plain values that
    ''' can be edited without writing back to the datasets.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        ' Bindings are removed first because adding a second binding for the same control property
        ' throws an exception.
        Call Me.LimpiarDatabinds()
        Call Me.LimpiarDatabindsMoneda()
        ' After this binding TextBox1.Text holds the current row's quote code, and the header
        ' query on the following lines depends on it, so this order must stay.
        Me.TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codpresupuesto"))

        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(Me.TextBox1.Text.Trim), EmpCodigo)
        Me.TextBox2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Me.Label19.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))

        Me.TextBox3.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))

        Me.TextBox4.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))

        Me.TextBox6.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))

        ' These run once the currency fields are bound and before the amount fields are bound.
        Call Me.DecimalMoneda()
        Call Me.DecimalCotizacion()

        Me.TextBox7.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))

        Me.TextBox8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))
        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))
        Me.TextBox11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        Me.TextBox13.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))
        Me.TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))
        Me.TextBox17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))
        ' CONREMISION drives the checkbox state through a Checked binding rather than Text.
        Me.cb_remision.DataBindings.Add(New Binding("Checked", dsMoverPresupuestoVentas, "Table.CONREMISION"))

        ' Follows a chain of lookups: the quote's CODVENTAS gives the sale, and that sale's
        ' CODCOMPROBANTE gives the voucher type. For example, quote 15 applied to sale 230 with
        ' voucher type 4 shows type 4's NUMTIPOCOMPRO followed by sale 230's NUMVENTA in Label23.
        Dim VentaPresupuesto As Long = sentFuncion.Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(Me.TextBox1.Text.Trim), EmpCodigo, True)
        Dim NumComprobante As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", VentaPresupuesto, EmpCodigo, True)
        Me.Label23.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", NumComprobante, EmpCodigo, True)
        Me.Label23.Text = Me.Label23.Text.Trim & " " & sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", VentaPresupuesto, EmpCodigo, True)

        ' Unbinding after the values are read leaves the displayed text in the controls while
        ' detaching them from the dataset.
        Call Me.LimpiarDatabinds()
        Call Me.LimpiarDatabindsMoneda()
        ' Each amount box's current text is passed back through TextoSQL. TxtMoneda9 and
        ' TxtMoneda12 are included although nothing bound them above, so they are reprocessed from
        ' whatever they already held.
        Call Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Call Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        Call Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        Call Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Call Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        Call Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        Call Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        Call Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        Call Me.TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)

        ' The detail is loaded only after the header values are fixed, because CargarDetalle reads
        ' the quote code from TextBox1.
        Call CargarDetalle()
        ' TextBox13 holds MODALIDADPAGO; the value 1 selects RadioButton2 and any other value
        ' selects RadioButton1.
        If Me.TextBox13.Text = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        Call IvaPredeterminado()
    End Sub
#End Region

#Region "AsignarDataBinds"

    ''' <summary>
    ''' Runs the same sequence as AsignarDataBinds but never binds TextBox1. The caller must
    ''' therefore place the quote code in TextBox1 before calling, and that code alone decides which
    ''' quote is loaded.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        Call Me.LimpiarDatabinds()
        Call Me.LimpiarDatabindsMoneda()

        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(Me.TextBox1.Text.Trim), EmpCodigo)
        Me.TextBox2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Me.Label19.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))

        Me.TextBox3.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))

        Me.TextBox4.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))

        Me.TextBox6.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))

        Call Me.DecimalMoneda()
        Call Me.DecimalCotizacion()

        Me.TextBox7.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))

        Me.TextBox8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))
        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))
        Me.TextBox11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        Me.TextBox13.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))
        Me.TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))
        Me.TextBox17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))
        Me.cb_remision.DataBindings.Add(New Binding("Checked", dsMoverPresupuestoVentas, "Table.CONREMISION"))

        Dim VentaPresupuesto As Long = sentFuncion.Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(Me.TextBox1.Text.Trim), EmpCodigo, True)
        Dim NumComprobante As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", VentaPresupuesto, EmpCodigo, True)
        Me.Label23.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", NumComprobante, EmpCodigo, True)
        Me.Label23.Text = Me.Label23.Text.Trim & " " & sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", VentaPresupuesto, EmpCodigo, True)

        Call Me.LimpiarDatabinds()
        Call Me.LimpiarDatabindsMoneda()
        Call Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Call Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        Call Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        Call Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Call Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        Call Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        Call Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        Call Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)

        Call Me.TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)

        Call CargarDetalle()
        If Me.TextBox13.Text = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        Call IvaPredeterminado()
    End Sub

#End Region

#Region "CargarDetalle"

    ''' <summary>
    ''' Rebuilds the detail grid for the quote in TextBox1 from a data reader. Each stored line is
    ''' written into the entry controls, its amount is computed, its cost, IVA, discount and
    ''' coefficient are loaded, and it is converted and appended by MakeDataSet before the controls
    ''' are cleared for the next line.
    ''' </summary>
    Public Sub CargarDetalle()
        Call Me.limpiarDetalle()

        ' A new DataSet is created on every call so that lines from a previously shown quote do
        ' not carry over.
        myDataSet = New DataSet
        dr = sentPresupuestoVenta.drDetalle(Val(Me.TextBox1.Text))
        Call Me.MakeTable()

        Try
            Do While dr.Read

                Me.TextBox9.Text = dr.Item("CODIGOBARRA")
                Me.TextBox10.Text = dr.Item("DESPRODUCTO")

                ' Quantity and price pass through TextoSQL and are read back from the controls'
                ' Text into Decimals, so the arithmetic uses the values as the controls format
                ' them.
                Me.TxtMoneda3.TextoSQL(dr.Item("CANTIDAD"))

                Dim Cantidad, PrecioBruto As Decimal

                Cantidad = TxtMoneda3.Text
                Me.TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                PrecioBruto = TxtMoneda4.Text

                ' A line with IVA above zero puts its amount in TxtMoneda6 and zero in TxtMoneda5;
                ' a line with zero IVA does the reverse. For example, 3 units at 12.50 with IVA 21
                ' gives 37.50 in TxtMoneda6 and 0 in TxtMoneda5.
                If dr.Item("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    Me.TxtMoneda6.TextoSQL(PrecioBruto * Cantidad)
                Else
                    Me.TxtMoneda5.TextoSQL(PrecioBruto * Cantidad)
                    TxtMoneda6.Text = 0
                End If

                Me.TextBox10.Tag = dr.Item("codmoneda")
                ' TxtMoneda20 is set to 0 and then overwritten by COHEFICIENTE a few lines below.
                Me.TxtMoneda20.Text = 0
                Me.TxtMoneda18.Text = dr.Item("costoultimo")
                Me.TxtMoneda19.Text = dr.Item("IVA")
                Me.TxtMoneda21.Text = dr.Item("DESCUENTO")
                Me.TxtMoneda20.Text = dr.Item("COHEFICIENTE")
                Me.precioventalista = dr.Item("precioventalista")

                ' These calls run only after every entry field for the row has been filled, and
                ' the row is appended before the fields are cleared.
                Call Me.DecimalCotizacionProducto()
                Call Me.CotizacionMonedaProducto()
                Call Me.MakeDataSet()
                Call Me.limpiarDetalle()

            Loop
        Finally
            ' The Finally block closes the reader even if a row fails partway, then applies the
            ' grid style.
            dr.Close()
            Call Me.MakeDataStyleConColor()

            Try
                ' A non-empty detail is bound and its last row made current; an empty one clears
                ' the table styles and unbinds the grid.
                If detPresupuestoVentas.Rows.Count <> 0 Then
                    Me.dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")

                    ' With 5 detail rows the current cell becomes row 4, column 0, the last line.
                    Dim a As Integer = detPresupuestoVentas.Rows.Count - 1
                    Dim c As New System.Windows.Forms.DataGridCell(a, 0)
                    Me.dgDetalle.CurrentCell = c
                Else
                    Me.dgDetalle.TableStyles.Clear()
                    Me.dgDetalle.DataSource = Nothing
                End If

            Catch ex As Exception
                ' Errors while binding the grid are only shown to the user, so the method still
                ' returns normally.
                MsgBox(ex.ToString)
            End Try

        End Try
    End Sub
#End Region

#Region "Comandos de la botoonera"

    ''' <summary>
    ''' Each toolbar handler only forwards to the matching routine in this file.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub
    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Anular()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub
#End Region

#Region "Botones del detalle"
    ''' <summary>
    ''' Writes the marker text "linea" into txtFocus and moves focus to it.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        Me.txtFocus.Text = "linea"
        Me.txtFocus.Focus()

    End Sub

    ''' <summary>
    ''' Opens the product search and then returns focus to the barcode entry field.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        Call Me.BuscarProductos()
        Me.TextBox9.Focus()
    End Sub

#End Region

#Region "Eliminar Detalle Venta"

    ''' <summary>
    ''' Linea is a 1-based line number, and 0 means no line is selected. After confirmation, row
    ''' Linea - 1 is deleted, Lin is renumbered and totals are recomputed; when the last row is
    ''' gone, the header groups and the client field become editable again.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then

            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar el detalle del Presupuesto ??"
            frm.ShowDialog()

            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim NumeroLinea As Integer
                Dim dsTempo As New DataSet

                NumeroLinea = Linea - 1

                ' Linea is reset before the delete, so a later call without a new selection does
                ' nothing.
                Linea = 0

                Try

                    ' An index outside the rows raises an exception here, which is reported as a
                    ' request to select a line.
                    detPresupuestoVentas.Rows(NumeroLinea).Delete()

                Catch ex As Exception

                    Call Mensaje("Seleccione una linea!")

                End Try

                For NumeroLinea = 0 To detPresupuestoVentas.Rows.Count - 1

                    detPresupuestoVentas.Rows(NumeroLinea)("Lin") = NumeroLinea + 1

                Next
                EstadoDetalle = 0

                Call Me.MakeTotales()

                If detPresupuestoVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                    TextBox2.ReadOnly = False
                End If

            Else
                ' On No, the selected grid row is unselected and focus returns to the barcode
                ' entry.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()

            End If
            Call Me.limpiarDetalle()
            frm.Dispose()
        End If

        ' The grid is rebound whether or not anything was deleted, using the same rules as
        ' CargarDetalle.
        If detPresupuestoVentas.Rows.Count <> 0 Then
            Me.dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            Dim a As Integer = detPresupuestoVentas.Rows.Count - 1
            Dim c As New System.Windows.Forms.DataGridCell(a, 0)
            Me.dgDetalle.CurrentCell = c
        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Deletes without asking for confirmation. Whenever Linea is nonzero it removes the last row,
    ''' whichever line Linea pointed at, then renumbers, recomputes totals and rebinds like
    ''' EliminarDetalle.
    ''' </summary>
    Private Sub EliminarDetalle2()
        If Linea <> 0 Then
            ' With 4 rows Linea becomes 4, and the row at index 3, the last one, is deleted.
            Linea = detPresupuestoVentas.Rows.Count
            Dim NumeroLinea As Integer
            Dim dsTempo As New DataSet

            NumeroLinea = Linea - 1

            Linea = 0

            Try

                detPresupuestoVentas.Rows(NumeroLinea).Delete()

            Catch ex As Exception

                Call Mensaje("Seleccione una linea!")

            End Try

            For NumeroLinea = 0 To detPresupuestoVentas.Rows.Count - 1

                detPresupuestoVentas.Rows(NumeroLinea)("Lin") = NumeroLinea + 1

            Next
            EstadoDetalle = 0

            Call Me.MakeTotales()

            If detPresupuestoVentas.Rows.Count = 0 Then
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True
                TextBox2.ReadOnly = False
            End If

            Call Me.limpiarDetalle()

        End If

        If detPresupuestoVentas.Rows.Count <> 0 Then
            Me.dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            Dim a As Integer = detPresupuestoVentas.Rows.Count - 1

            Dim c As New System.Windows.Forms.DataGridCell(a, 0)
            Me.dgDetalle.CurrentCell = c
        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If

    End Sub

#End Region

#Region "Botones del Formulario"
    ''' <summary>
    ''' Each image pair swaps on hover: MouseMove on the first control shows its twin, and
    ''' MouseLeave on the twin restores the first.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Me.Nuevo1.Visible = False
        Me.Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Me.Nuevo1.Visible = True
        Me.Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Me.Zoom1.Visible = False
        Me.Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Me.Zoom1.Visible = True
        Me.Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = False
    End Sub

#End Region

    ''' <summary>
    ''' Entering the barcode field calls MoverLinea with the sender and True.
    ''' </summary>
    Private Sub TextBox9_GotFocus(sender As Object, e As EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub

End Class

End Namespace
