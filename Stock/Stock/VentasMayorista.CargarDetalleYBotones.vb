' Loads a stored wholesale sale into the form, forwards the toolbar buttons, manages removal of
' detail lines and drives keyboard entry in the header fields. AsignarDataBinds or
' AsignarDataBindsBuscar fetch the sale into dsMoverVentas through
' sentVentas.DsRecorrerDescripcion and bind its columns to the header controls. CargarDetalle then
' fills the line grid and CargaFacturaCobrar the installment grid, both keyed by the sale code
' held in TextBox1. The installment count they leave in cuentacuota decides which of RadioButton1
' and RadioButton2 is checked. In the header fields, Enter moves focus to the next field and '*'
' opens a lookup.
Imports System.data.sqlclient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Namespace stock
Partial Public Class VentasMayorista
    Inherits System.Windows.Forms.Form

#Region " USOS "
#Region " Carga de Data binds "
    ''' <summary>
    ''' Shows the sale at the current row of dslocal. Its codventa is bound into TextBox1 first, and
    ''' that text then keys every later query: the header fetch, the detail lines and the
    ''' installments.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        ' The dataset of the previously shown sale is released and emptied before the variable is
        ' pointed at the new one.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' Val turns the trimmed code into a number, so empty or non-numeric text gives 0. The
        ' company code from Principal.EmpCodigo limits the lookup to the current company.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        ' Number-and-code pairs share one control: Text carries the visible number (NUMCLIENTE)
        ' and Tag carries the key (CODCLIENTE). TextBox3, TextBox6, TextBox20, TextBox7, TextBox17
        ' and TextBox29 follow the same pattern.
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        ' These run once the currency number and code are bound and before the exchange-rate and
        ' total amount controls get their bindings.
        DecimalMoneda()
        DecimalCotizacion()
        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.PORCENTAJEDESCUENTO"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))
        ' The binding cleanup is called a second time here, after all the controls have been bound
        ' to the new dataset.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount control is passed its own current text, so the value it received from the
        ' binding goes through TextoSQL again. TxtMoneda9 and TxtMoneda12 are included even though
        ' this method binds nothing to them.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        CargarDetalle()
        ' The counter must start at zero because CargaFacturaCobrar adds one for every installment
        ' row it reads. For example, a sale with three installments leaves cuentacuota at 3, which
        ' checks RadioButton2.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        IvaPredeterminado()
        saldocliente()
    End Sub
    ''' <summary>
    ''' Same loading sequence as AsignarDataBinds, but the header key comes from parametro_busqueda
    ''' and TextBox1 is not rebound. CargarDetalle and CargaFacturaCobrar still read the sale code
    ''' from TextBox1.Text, so TextBox1 must already hold the same code for the lines and
    ''' installments to match the header.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()
        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.PORCENTAJEDESCUENTO"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))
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
        CargarDetalle()
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        IvaPredeterminado()
        saldocliente()
    End Sub
#End Region
#Region " FACTURA POR COBRAR "
    ''' <summary>
    ''' Reads the installments of the sale coded in TextBox1 one row at a time into the payment
    ''' entry controls. After each row it calls MakeDataSetCobranza and then LimpiaFormaPago, so
    ''' every row goes through the same controls.
    ''' </summary>
    Sub CargaFacturaCobrar()
        ' A fresh DataSet is created on every load, and MakeTableFpago is called before the first
        ' row is read.
        myDataSet2 = New DataSet
        dr = sentVentas.drfaccob(Val(TextBox1.Text))
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            While dr.Read()
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                ' The amount is put through TextoSQL after assignment, while the installment
                ' number and due date are used as read.
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                ' Only the due date of the first installment read is kept in fechaPV. When the
                ' reader returns no rows, fechaPV keeps its previous value and cuentacuota stays
                ' unchanged.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                LimpiaFormaPago()
            End While
        Finally
            dr.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub
#End Region
#Region " CARGA DETALLE "
    ''' <summary>
    ''' Rebuilds the detail grid for the sale coded in TextBox1. Each detail row is copied into the
    ''' line-entry controls, converted for its currency, appended through MakeDataSet, and the
    ''' controls are cleared before the next row.
    ''' </summary>
    Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        MakeTable()

        Try
            While dr.Read()
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                Dim Cant, Precio As Decimal
                Cant = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                Precio = TxtMoneda4.Text

                ' The line amount goes to exactly one of two controls, and the other gets 0. For
                ' example, a row with iva 10 and IMPORTELINEA 1000 puts 1000 in TxtMoneda6 and 0
                ' in TxtMoneda5. A row with iva 0 puts 1000 in TxtMoneda5.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(dr("IMPORTELINEA"))
                Else
                    TxtMoneda5.TextoSQL(dr("IMPORTELINEA"))
                    TxtMoneda6.Text = 0
                End If
                ' The product's currency code is kept in TextBox10.Tag, alongside the other values
                ' read before the two currency calls below.
                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.TextoSQL(dr("costoultimo"))
                TxtMoneda28.TextoSQL(dr("costopromedio"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                TxtMoneda29.TextoSQL(dr("DESC"))
                TxtMoneda30.TextoSQL(dr("PorcenPrecio"))
                ' The DESC column is loaded into both TxtMoneda29 and TxtMoneda21. TxtMoneda23 is
                ' not read from the row and only has its current text reformatted.
                TxtMoneda21.TextoSQL(dr("DESC"))
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                ' The two currency steps run after every field of the row is set and before
                ' MakeDataSet, so each appended line reflects that row's values.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            End While

        Finally

            ' Closing the reader and styling the grid happen here so they run whether or not the
            ' reading loop completed.
            dr.Close()
            MakeDataStyle()
            Try
                ' With rows present, the grid is bound and the current cell is moved to the last
                ' line. For example, 4 lines give cell (3, 0). With no rows, the table styles and
                ' data source are cleared so no stale grid remains. Any error in this step is
                ' shown in a message box instead of propagating.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim i As Int32 = detVentas.Rows.Count - 1
                    Dim currentCell As New DataGridCell(i, 0)
                    dgDetalle.CurrentCell = currentCell


                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing

                End If

            Catch ex As Exception
                MsgBox(ex.ToString)

            End Try
        End Try

    End Sub


#End Region
#End Region
#Region " Botones "

    'BOTON  NUEVO 
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

        Nuevo()

    End Sub

    'BOTON  ANULAR 
    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    'BOTON  GRABAR 
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click

        Grabar()

    End Sub

    'BOTON  CANCELAR 
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click

        Cancelar()

    End Sub

    'BOTON  ELIMINAR 
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click

        Eliminar()

    End Sub

    'BOTON  PRIMERO
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click

        Primero()

    End Sub

    'BOTON  ANTERIOR 
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click

        Anterior()

    End Sub

    'BOTON  SIGUIENTE 
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click

        Siguiente()

    End Sub

    'BOTON  ULTIMO
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click

        Ultimo()

    End Sub
    ''' <summary>
    ''' Volcar2 is the hover image shown in place of Volcar1, so it is the control that receives the
    ''' click. The action is requested by writing "linea" into txtFocus and giving that control
    ''' focus.
    ''' </summary>
    Private Sub Volcar2_Click(sender As Object, e As EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' Opens the product search and returns focus to the barcode field TextBox9.
    ''' </summary>
    Private Sub Zoom2_Click(sender As Object, e As EventArgs) Handles Zoom2.Click
        BuscarProductos()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Removes the selected detail line after confirmation. Linea holds the selected line as a
    ''' 1-based number, and 0 means no line is selected, in which case only the grid rebinding at
    ''' the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()

        If Linea <> 0 Then
            Dim FrmSn As New frmMensaje
            FrmSn.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            FrmSn.ShowDialog()
            If FrmSn.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim indiceFila As Integer
                Dim GrillaDetalle As New DataSet
                ' Linea is converted to a 0-based row index and reset to 0 before the delete, so a
                ' second call does nothing until another line is selected.
                indiceFila = Linea - 1
                Linea = 0
                Try
                    ' An index that points at no row makes Delete throw, and the user is then
                    ' asked to select a line instead of the error propagating.
                    detVentas.Rows(indiceFila).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                Dim r As Int32
                ' Lin is rewritten as position plus one for every row left in detVentas, so rows
                ' at positions 0, 1 and 2 get the numbers 1, 2 and 3.
                For r = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(r).Item("Lin") = r + 1
                Next
                ' After a removal, the totals are recomputed through MakeTotales. Once the last
                ' line is gone, GroupBox2 and GroupBox7 are enabled again.
                EstadoDetalle = 0
                MakeTotales()
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' When the user declines, the grid row is unselected and entry returns to
                ' TextBox9. The entry controls are cleared and the dialog is disposed on both
                ' paths.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            FrmSn.Dispose()
        End If
        ' Same rebinding as the end of CargarDetalle: focus the last line when rows remain,
        ' otherwise clear the grid's styles and data source.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim i As Int32 = detVentas.Rows.Count - 1
            Dim currentCell As New DataGridCell(i, 0)
            dgDetalle.CurrentCell = currentCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Hover pairs: moving over the first image hides it and shows the second, and leaving the
    ''' second restores the first. Clicks are therefore handled on Nuevo2, Zoom2 and Volcar2.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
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
    ''' The six line-entry controls report gaining focus to MoverLinea with True and losing it with
    ''' False, passing themselves as sender.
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

    Private Sub txtmoneda5_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda6_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox9_LostFocus(sender As Object, e As EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(sender As Object, e As EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda4_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda6_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub
    ''' <summary>
    ''' Adding a detail line is requested the same way as Volcar2: the request text
    ''' "agregarNuevoDetalle()" is written into txtFocus and focus is moved to it.
    ''' </summary>
    Private Sub Nuevo2_Click(sender As Object, e As EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Borrar2 is reached through the same hover swap, and its click only calls EliminarDetalle.
    ''' </summary>
    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Client field. A character not found in Principal.StringCadena is set to 0 and swallowed.
    ''' Enter and '*' act only if they appear in that set.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim ConvText As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(ConvText)) = 0 Then
            ConvText = 0
        Else
            If ConvText = 13 Then  'tecla enter
                TextBox20.Focus()  'RUTA
            End If
            If ConvText = 42 Then  '*=42
                ' The client search lists names built from trimmed APELLIDO and NOMBRE and returns
                ' the chosen CODCLIENTE in Campo_clave_tablas.
                MdBuscador.Buscar_Tabla_Nuevo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A result of 0 means nothing was chosen, and the client tag, number and name are
                ' cleared. Otherwise the number and name are read back for that key within the
                ' current company. In both cases the '*' itself is not typed.
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If ConvText = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Voucher type field. It has no character filter. Enter moves to the currency field, and '*'
    ''' opens the voucher type search.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim ConvText As Short = Asc(e.KeyChar)
        If ConvText = 13 Then  'tecla enter
            TextBox6.Focus() 'moneda
        End If
        If ConvText = 42 Then  '*=42
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            ' Unlike the client field, a search that returns 0 leaves the current voucher type
            ' unchanged.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If ConvText = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim ConvText As Short
        ConvText = Asc(e.KeyChar)
        If ConvText <> 8 And TextBox5.Focused And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If
        ' In the sale number field, Enter moves focus to the sale date field TextBox5.
        If ConvText = 13 Then  'tecla enter
            TextBox5.Focus() 'fecha venta
        End If
        If ConvText = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim ConvText As Short = Asc(e.KeyChar)
        ' Builds the date mask while typing: the slash is appended before the third and sixth
        ' characters, so typing 01022024 yields 01/02/2024. Only a digit adds it, not Enter;
        ' backspace never re-adds a slash.
        If ConvText >= 48 And ConvText <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If
        ' Enter on the date field moves focus to the client field TextBox2, and a null character
        ' is swallowed.
        If ConvText = 13 Then  'tecla enter
            TextBox2.Focus() 'Cliente
        End If
        If ConvText = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

End Class
End Namespace
