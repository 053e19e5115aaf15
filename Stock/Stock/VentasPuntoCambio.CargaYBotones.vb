' Loads a stored sale into the point-of-sale form and drives its toolbar, save checks and
' detail-line removal. AsignarDataBinds and AsignarDataBindsBuscar fetch the descriptive row for
' the sale code held in TextBox1 and bind it into the header controls. They then call
' CargarDetalle and CargaFacturaCobrar, which both read through the shared dr reader field and
' stage each row in entry controls before passing it to MakeDataSet or MakeDataSetCobranza.
' TextBox1 is the key every loader reads, so it must hold the sale code before they run. The
' shared cuentacuota counter must be zeroed before CargaFacturaCobrar, which only increments it.
Imports System.Data.OleDb
Imports vb = Microsoft.VisualBasic
Imports cm = System.Windows.Forms

Imports System.Data.SqlClient
Imports BD
Imports SentPC
Imports SentVentas
Imports WinPopup
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math

Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shows the sale whose code is in the current row of dslocal. TextBox1 is bound first so its
    ''' Text carries that code, and the lookup, the detail grid and the installment list all key on
    ''' it, so the order of these first steps matters.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))

        'ESTA CONSULTA TRAERA TODAS LAS DESCRIPCIONES DE FOREIGN KEY PARA MOSTRARLAS EN LOS CUADROS DE LA
        'DERECHA. (ABAJO ES UN ADAPTADOR SOBRE OTRA INSTANCIA DE VENTAS PUNTO PORQUE EL DE ARRIBA YA ESTA 
        'BIKEADO CON LAS GRILLAS PARENTS/CHILDREN
        dsMoverVentasPunto.Dispose()
        dsMoverVentasPunto.Clear()
        ' Replaces the descriptive dataset with one for this sale and company; every binding below
        ' points at its Table, so it must be loaded first. Val turns a non-numeric code into 0.
        dsMoverVentasPunto = sentVentasPunto.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODCOMPROBANTE"))

        TextBox19.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESCOMPROBANTE"))
        Label64.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENTA"))
        ' A one-time copy of whatever number TextBox4 holds at this point, unlike
        ' AsignarDataBindsBuscar, which binds Label65 to NUMVENTA.
        Label65.Text = TextBox4.Text

        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.FECHAVENTA"))

        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESMONEDA"))
        ' Runs right after the currency fields are bound and before the quotation and total
        ' controls below get their values.
        DecimalMoneda()
        DecimalCotizacion()

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.ESTADO"))

        ' COTIZACION1 and COTIZACION2 land in TxtMoneda1 and TxtMoneda2, the two quotations
        ' cmdGrabar_Click later requires to be non-zero.
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALIVA"))

        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.PORCENTAJEDESCUENTO"))
        TxtMoneda25.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.VUELTO"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DIRENVIO"))
        TxtMoneda31.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.GENTILEZA"))

        ' Called a second time once every control holds its row value; the TextoSQL calls that
        ' follow work on each control's current Text.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        ' TxtMoneda9 and TxtMoneda12 get no binding from the lookup but still pass through
        ' TextoSQL with whatever text they already hold.
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        TxtMoneda31.TextoSQL(TxtMoneda31.Text)

        CargarDetalle()
        ' CargaFacturaCobrar only adds one per installment it reads, so the counter must start at
        ' zero here; for three installment rows it ends at 3.
        cuentacuota = 0
        CargaFacturaCobrar()

        ' Any installment selects RadioButton2 and no installment selects RadioButton1, so the two
        ' are always left opposite.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If Principal.CALCIVA = 1 Then
            ' Runs after the radio buttons above are set, so its own radio button choice is the
            ' one that stays.
            IvaPredeterminado()    'configuro el radiobutton
        End If
        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        CalcularVuelto()
        ' Comes after the four payment loaders and CalcularVuelto; disabling the group box also
        ' disables the controls inside GroupBox4 for a loaded sale.
        GroupBox4.Enabled = False
    End Sub
    ''' <summary>
    ''' Same load as AsignarDataBinds, but for a code already placed in TextBox1: TextBox1 is bound
    ''' to no dataset here, and Label65 follows NUMVENTA through a binding instead of a one-time
    ''' copy.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentasPunto.Dispose()
        dsMoverVentasPunto.Clear()

        ' Looks up by TextBox1's current Text, so the caller must put the sale code there first.
        dsMoverVentasPunto = sentVentasPunto.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODCOMPROBANTE"))

        TextBox19.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMTIPOCOMPRO"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESCOMPROBANTE"))
        Label64.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENTA"))
        Label65.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENTA"))

        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.FECHAVENTA"))

        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.ESTADO"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TOTALIVA"))


        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.PORCENTAJEDESCUENTO"))
        TxtMoneda25.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.VUELTO"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentasPunto, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.DIRENVIO"))
        TxtMoneda31.DataBindings.Add(New Binding("Text", dsMoverVentasPunto, "Table.GENTILEZA"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        TxtMoneda31.TextoSQL(TxtMoneda31.Text)
        CargarDetalle()

        ' Zeroed before CargaFacturaCobrar for the same reason as in AsignarDataBinds.
        cuentacuota = 0
        CargaFacturaCobrar()

        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()    'configuro el radiobutton
        End If
        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        CalcularVuelto()
        GroupBox4.Enabled = False
    End Sub
    ''' <summary>
    ''' Rebuilds the installment list for the sale in TextBox1. Each reader row is written into
    ''' TxtMoneda16, TxtMoneda13 and TextBox25, MakeDataSetCobranza is called on them, and
    ''' LimpiaFormaPago runs before the next row. cuentacuota is not reset here, so callers zero it
    ''' first.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet
        dr = sentVentasPunto.drfaccob(Val(TextBox1.Text))
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            Do While dr.Read()
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                ' Only the first installment's due date is kept in fechaPV; with rows due on three
                ' dates, fechaPV holds the one read first, which follows the reader's row order.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                LimpiaFormaPago()
            Loop
        Finally
            ' In Finally so the reader closes and the grid style is applied even when a read or
            ' conversion throws; the exception still reaches the caller.
            dr.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the detail table for the sale in TextBox1, staging each reader row in the
    ''' line-entry controls and calling MakeDataSet on them, then binds the grid to the result.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentVentasPunto.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try

            Do While dr.Read()
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                Dim M3, M4 As Decimal
                ' M3 and M4 are read back from the controls after TextoSQL, so the line amount
                ' uses the values as the controls hold them, not the raw reader fields.
                M3 = TxtMoneda3.Text

                'COLOCAR EL CONTROL DE EXENTAS CON IVA
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                M4 = TxtMoneda4.Text

                ' The line amount goes to one of two columns: TxtMoneda6 when the product has IVA,
                ' TxtMoneda5 when it is exempt, the other getting 0. For quantity 2 at price 1500
                ' with IVA 10, TxtMoneda6 gets 3000 and TxtMoneda5 gets 0; with IVA 0 it is the
                ' reverse.
                If dr("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(M4 * M3)


                Else
                    TxtMoneda5.TextoSQL(M4 * M3)
                    TxtMoneda6.Text = 0
                End If
                'hasta aqui
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                TextBox10.Tag = dr("CODMONEDA")
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda18.TextoSQL(dr("COSTOULTIMO"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                ' The DESC field fills both TxtMoneda32 and TxtMoneda21.
                TxtMoneda32.TextoSQL(dr("DESC"))
                TxtMoneda21.TextoSQL(dr("DESC"))
                TxtMoneda33.TextoSQL(dr("COSTOPROMEDIO"))
                ' Runs after CODMONEDA and the cost fields are staged and before MakeDataSet, so
                ' the row is built from the values these two calls leave.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            Loop
        Finally
            dr.Close()
            ' In Finally so the reader closes and the grid is refreshed even when a row fails; an
            ' exception from the loop still propagates after this block.
            MakeDataStyle()
            Try
                If detVentasPunto.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentasPunto")
                    Dim Filas As Integer
                    ' Rows.Count - 1 is the last row's index: with 4 lines the cursor goes to cell
                    ' (3, 0).
                    Filas = detVentasPunto.Rows.Count - 1
                    Dim x As New DataGridCell(Filas, 0)  '  (fila,columna)
                    dgDetalle.CurrentCell = x
                Else
                    ' With no lines the styles are cleared and the grid unbound, so no earlier
                    ' sale's lines stay on screen.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Only errors from this grid step are shown here; errors in the read loop are not
                ' caught.
                MsgBox(ex.ToString())
            End Try

        End Try
        cmdNuevo.Focus()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub
    ''' <summary>
    ''' Validates the header in a fixed order, stopping at the first failure with a message and, for
    ''' most checks, focus on the offending field, then saves through Grabar.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click
        ' When opcion is 0, llamarcomprobante runs before any check.
        If opcion = 0 Then
            llamarcomprobante()
        End If
        If TextBox21.Text = "" Then
            Mensaje("Ingrese un Nuevo Numero de Factura")
            TextBox21.Focus()
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
            llamarcomprobante()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Numero")
            TextBox4.Focus()
            Exit Sub
        End If
        ' Uses IsDate on the text; unlike the other checks it moves no focus.
        If IsDate(TextBox5.Text) = False Then
            Mensaje("Ingrese una fecha")
            Return
        End If
        If TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If
        ' A quotation must be present and non-zero; Val reads only the leading number, so text
        ' such as "abc" gives 0 and is rejected.
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub

        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Same two checks for the second quotation.
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        ' A sale with no detail lines is not saved from here; focus goes to the barcode field to
        ' add one.
        If detVentasPunto.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text + " no contiene lineas de Detalle ")
            TextBox9.Focus()
            Exit Sub
        End If

        'END VALIDACIONES

        If TextBox13.Text = 1 Then
            ' Reached only when TextBox13, bound to MODALIDADPAGO, compares equal to 1; the credit
            ' check runs only when ControlLimite is also 1.
            If ControlLimite = 1 Then
                Dim cocc As Decimal
                Dim cta As Decimal
                ' cocc takes the first quotation, already checked non-zero above.
                cocc = TxtMoneda1.Text
                'ESTE ES EL LIMITE DE CREDITO DEL CLIENTE EN GUARANIES
                cta = TxtMoneda12.Text * cocc
                ' Only a negative product blocks the save; the limit itself is checked when credit
                ' is chosen (RadioButton2_Click), which marks an excess with Estado 9. Cotizacion 1
                ' was already checked to be non-zero, so the sign comes from TxtMoneda12.
                If 0 > cta Then
                    ' With TxtMoneda12 at -50 and quotation 7000, cta is -350000, so this message
                    ' shows and nothing is saved; at 0 or above the save goes ahead.
                    MessageBox.Show("Este cliente supera su límite de crédito definido!!" + vbCrLf + "Consulte con el Administrador.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Return
                End If
            End If
            ' On this path Panel1 is hidden before saving; the other path saves with Panel1 left
            ' as it is.
            Panel1.Visible = False
            Grabar()
        Else
            Grabar()
        End If
    End Sub
    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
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

    ''' <summary>
    ''' Puts the marker text "linea" in txtFocus and then gives it focus, so handlers on txtFocus
    ''' see that value.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Searches, then returns focus to the barcode field.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        buscar() 'BUSCAR EN LA TABLA!!!!!!!!
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Removes the grid line whose 1-based number is in Linea after a Yes/No dialog, renumbers the
    ''' remaining lines, recomputes totals and change, and reopens header fields once the grid is
    ''' empty.
    ''' </summary>
    Private Sub EliminarDetalle()

        ' Linea 0 means no line is selected: the dialog is skipped but the grid is still rebound
        ' below.
        If Not (Linea = 0) Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = ("Desea eliminar el detalle del comprobante")
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim l As Integer
                Dim dsLocal As New DataSet
                l = Linea - 1
                Linea = 0  'Linea = 0 para iniciar el recorrido del dataset desde la primer fila
                Try
                    ' A bad index is caught and reported as a request to pick a line; the steps
                    ' after it still run.
                    detVentasPunto.Rows(l).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                For l = 0 To detVentasPunto.Rows.Count - 1
                    detVentasPunto.Rows(l).Item("Lin") = l + 1  'actualizar numero de linea
                Next
                EstadoDetalle = 0
                MakeTotales()
                ' The currency field TextBox6 stays disabled while any line exists and opens
                ' again, with GroupBox2 and GroupBox7, once the last line is gone.
                If detVentasPunto.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                    TextBox6.Enabled = True
                Else
                    TextBox6.Enabled = False
                End If
                ' Accepting a payment form requires at least one line.
                If detVentasPunto.Rows.Count <> 0 Then
                    cmdAceptaFormaCobro.Enabled = True
                Else
                    cmdAceptaFormaCobro.Enabled = False
                End If

                CalcularVuelto()
            Else
                ' On No, the selection is dropped and no row changes.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            frm.Dispose()
        End If
        ' Runs for both answers and when no line was selected; when rows remain it moves the grid
        ' cursor to the last row.
        If detVentasPunto.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentasPunto")
            'LINEAS AGREGADAS PARA QUE EL CURSOR BAJE A LA ULTIMA LINEA LUEGO DE GRABAR SIN CARGAR EL COMPROBANTE
            Dim Filas As Integer
            Filas = detVentasPunto.Rows.Count - 1
            Dim x As New DataGridCell(Filas, 0)  '  (fila,columna)
            dgDetalle.CurrentCell = x
            'FIN DE LINEAS AGREGADAS
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub



    ''' <summary>
    ''' Hover swap: each icon pair shows its "2" image while the mouse is over it and restores the
    ''' "1" image when it leaves; clicks are handled on the "2" images, the ones visible under the
    ''' mouse.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(sender As Object, e As MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub
    Private Sub Nuevo2_MouseLeave(sender As Object, e As EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub
    Private Sub Zoom1_MouseMove(sender As Object, e As MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub
    Private Sub Zoom2_MouseLeave(sender As Object, e As EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub
    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    ''' <summary>
    ''' Each line-entry control calls MoverLinea with itself when it gets focus.
    ''' </summary>
    Private Sub TextBox9_GotFocus(sender As Object, e As EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(sender As Object, e As EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda5_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub

End Class
End Namespace
