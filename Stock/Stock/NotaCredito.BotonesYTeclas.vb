' Drives the credit-note form's record display, its line-detail grid and its keyboard navigation.
' A lookup by the number typed in TextBox1 fills dsMoverNotaCredito, whose "Table" is bound field
' by field to the header controls. CargarDetalle then reads the stored lines one at a time into
' the line-entry controls and hands each to MakeDataSet before clearing them, so the grid shows
' detNotaCredito from myDataSet. Button clicks pass straight to the form's Nuevo, Grabar,
' navigation and delete routines. Lookup dialogs return their result through Campo_clave_tablas,
' and the CodigoBus, DescripcionBus, NumCodigoBus and NombretablaBus settings must be assigned
' before a dialog opens. Enter moves to the next field, the asterisk opens a lookup, and some
' actions are requested by writing a keyword into txtFocus and focusing it.
Imports Funcion.Funcion
#Region " Importaciones "
Imports System.Data.SqlClient
Imports System.Math
Imports System.Windows.Forms
Imports stock.ModificarTextoSQL
Imports stock.Fecha
Imports SentConfiguracion.SentConfiguracion
Imports BD.BD
Imports stock.cmdNuevo
Imports stock.cmdGrabar
Imports stock.cmdGrabar.SentAudiNotaCre
Imports stock.FacturacionElectronica
Imports stock.FacturacionElectronica.EsquemaComprobante
Imports stock.SentNotaCredito
Imports stock.SentFuncion
Imports stock.SentEmpresa
Imports stock.Funcion

#End Region
Namespace stock
Partial Public Class NotaCredito
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the credit note whose number is in TextBox1 and shows its header, electronic-document
    ''' status and detail lines. The number comes from TextBox1, not from parametro_busqueda; Val
    ''' turns non-numeric text into 0.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Int64)

        ' Existing bindings are cleared first, because adding a second "Text" binding to a control
        ' that already has one raises an exception.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dsMoverNotaCredito.Dispose()
        dsMoverNotaCredito.Clear()

        ' Each binding below points at the first row of "Table" in this dataset, so every control
        ' shows the same record.
        dsMoverNotaCredito = sentNotaCredito.DsRecorrerDescripcion(CLng(Val(TextBox1.Text.Trim)), EmpCodigo)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.NUMCLIENTE"))
        ' Text holds the visible number and Tag holds the internal key. Later lookups and saves
        ' read the key from Tag.
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverNotaCredito, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.NOMBRECLIENTE"))

        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverNotaCredito, "Table.CODSUCURSAL"))
        Label30.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.DESSUCURSAL"))

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverNotaCredito, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.NUMDEVOLUCION"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.FECHADEVOLUCION"))


        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverNotaCredito, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.DESMONEDA"))

        ' Runs after the currency fields are bound and before the exchange-rate and total fields
        ' are bound, so the row's currency is already in place when those amounts are shown.
        Call DecimalMoneda()
        Call DecimalCotizacion()

        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.TOTALDESCUENTO"))
        TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.PORCENTAJEDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.TOTALDEVOLUCION"))

        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.NUMCOMPROBANTEVENTA"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverNotaCredito, "Table.CODCOMPROBANTEVENTA"))
        Label23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.DESCOMPROBANTEVENTA"))

        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.NUMVENTA"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverNotaCredito, "Table.CODVENTA"))

        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.NUMVENDEDOR"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverNotaCredito, "Table.CODVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverNotaCredito, "Table.DESVENDEDOR"))


        ' ESTADO is read through Tag and copied to the checkbox by hand. 0 clears it and 1 checks
        ' it; any other value leaves Checked as it was.
        chkAnulado.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverNotaCredito, "Table.ESTADO"))
        If chkAnulado.Tag = 0 Then
            chkAnulado.Checked = False
        ElseIf chkAnulado.Tag = 1 Then
            chkAnulado.Checked = True
        End If

        ' A throwaway label reads the single "electronico" column. It is parented to the form so
        ' that it gets the form's BindingContext, since a binding on a control with no
        ' BindingContext does not push a value. The label is disposed once the value has been
        ' used.
        With New Label
            .Enabled = True
            .Parent = Me
            .Visible = True
            .DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverNotaCredito, "Table.electronico"))
            ' The electronic-status label is shown only when the flag equals 1. Its text is
            ' fetched either way.
            lblDatoComprobanteDE.Visible = (.Tag = 1)
            lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " & FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(CLng(Val(TextBox1.Text.Trim)), FacturacionElectronica.DevolucionDE.getDatosTabla())
            .Dispose()
        End With

        'PREARADO PARA BOTON BUSCAR
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' These calls run after the bindings are released, so they reformat whatever text the
        ' controls now hold. TxtMoneda9 is included even though nothing above binds it.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        ' Detail lines are loaded after the header, and the default IVA step runs only when
        ' CALCIVA is exactly 1.
        CargarDetalle()
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the detail grid from the stored lines of the note numbered in TextBox1. Each reader
    ''' row is written into the entry controls, the line totals are derived, and MakeDataSet is
    ''' called before the controls are cleared for the next row.
    ''' </summary>
    Public Sub CargarDetalle()

        Dim dato As SqlDataReader

        Call LimpiarDetalle()
        'CREA EL DATASET MYDATASET
        myDataSet = New DataSet
        dato = sentNotaCredito.drDetalle(Val(TextBox1.Text))
        Call MakeTable()
        Dim precio As Decimal
        Dim cantidad As Decimal

        Try
            While dato.Read
                TextBox9.Text = dato.Item("CODIGOBARRA") 'CODIGO PRODUCTO
                TextBox10.Text = dato.Item("DESPRODUCTO")
                TxtMoneda3.TextoSQL(CStr(dato.Item("CANTIDADDEVUELTA")))
                ' The quantity and price are read back from the formatted controls, not from the
                ' reader, so the text is converted with the current culture's number format.
                cantidad = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(CStr(dato.Item("PRECIOBRUTO")))
                precio = TxtMoneda4.Text
                ' The line amount goes into only one of the two columns, chosen by IVA. For
                ' example, quantity 3 and price 1500 with iva 10 put 4500 in TxtMoneda6 and 0 in
                ' TxtMoneda5; with iva 0 the 4500 goes to TxtMoneda5 instead.
                If dato.Item("iva") > 0 Then
                    txtmoneda5.Text = CStr(0)
                    TxtMoneda6.TextoSQL(CStr(precio * cantidad))
                Else
                    TxtMoneda5.TextoSQL(CStr(precio * cantidad))
                    txtmoneda6.Text = CStr(0)
                End If

                TextBox10.Tag = dato.Item("codmoneda")
                txtmoneda20.Text = CStr(dato.Item("COHEFICIENTE"))
                TxtMoneda18.textoSQL(CStr(dato.Item("costoultimo")))
                TxtMoneda19.textoSQL(CStr(dato.Item("IVA")))
                TxtMoneda21.textoSQL(CStr(dato.Item("DESC"))) 'Descuento
                TxtMoneda27.TextoSQL(CStr(dato.Item("costopromedio")))
                ' The product's exchange-rate decimals and conversion are applied before
                ' MakeDataSet captures the line, so the stored row uses the converted values.
                Call DecimalCotizacionProducto()
                Call CotizacionMonedaProducto()
                Call MakeDataSet()
                ' Clearing after each row keeps the previous line's values from leaking into the
                ' next one.
                Call LimpiarDetalle()
            End While
        Finally
            ' The reader is closed inside Finally so the connection is released even when a row
            ' fails to convert. The grid is still built from whatever rows were added before the
            ' failure.
            dato.Close()

            Call MakeDataStyle()

            Try
                'SI DEVOLVIO MAS DE UNA LINEA
                If detNotaCredito.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detNotaCredito")
                    ' The current cell is moved to the last row, so after a load the newest line
                    ' is selected. With 4 lines this is row index 3, column 0.
                    Dim currentCell As New DataGridCell(detNotaCredito.Rows.Count - 1, 0)
                    dgDetalle.CurrentCell = currentCell
                Else
                    ' With no lines, the styles and data source are removed so the grid shows
                    ' nothing rather than an empty styled table.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

#Region " BOTONES "
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
#End Region
#Region " BOTONES "
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
#End Region

#Region " BOTONES "
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
#End Region
#Region " BOTONES "
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
#End Region
#Region " BOTONES "


    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
#End Region


#Region " FLECHAS "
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
#End Region


#Region "MOVERCE EN LINEAS DE DETALLE"
    ''' <summary>
    ''' The request is passed as the keyword "linea" in txtFocus, and focus is moved there so that
    ''' field's handlers can act on it. A second handler, Volcar2_Click1, also handles Volcar2.Click
    ''' and does the same.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
#End Region

#Region " BOTONES ZOOM "
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        Buscar()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Opens the product picker and then binds TextBox9 to the NUMCODIGO column of the product
    ''' found by the chosen key. A cancelled picker leaves Campo_clave_tablas at 0, and that key is
    ''' used for the query.
    ''' </summary>
    Public Sub Buscar()

        Dim ds As New DataSet

        Call Buscar_Producto()
        ' The old binding is cleared before a new one is added, because TextBox9 can hold only one
        ' "Text" binding.
        TextBox9.DataBindings.Clear()

        ds.Dispose()
        ds.Clear()
        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))

    End Sub

    ''' <summary>
    ''' Sets up the shared search settings for products and shows the BuscarCodigo dialog. The
    ''' chosen product key is returned in Campo_clave_tablas, which is 0 when the dialog is not
    ''' closed with OK.
    ''' </summary>
    Public Sub Buscar_Producto()

        Dim Elegido As New BuscarCodigo
        Dim Resultado As parametros
        Dim Busca As New Funcion.Funcion

        Campo_clave_tablas = 0

        CodigoBus = "P.CODPRODUCTO"
        ' ISNULL around each left-joined column keeps the description from becoming NULL when a
        ' product has no colour or size, because in SQL Server concatenating NULL with text yields
        ' NULL. For example, "SHIRT - TOPS - - " is shown instead of nothing.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        ' RUBRO is inner-joined, so only products that have a matching rubro are listed. Colour
        ' and size are optional and are matched per company.
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA " & _
                            "LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        ' Only active products are offered; the clause ends at the company comparison.
        Elegido.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="

        Elegido.Text = "PRODUCTOS"
        Elegido.ShowDialog()

        If Elegido.DialogResult = Windows.Forms.DialogResult.OK Then
            Resultado = Elegido.ResultadoBusqueda
            Campo_clave_tablas = Resultado.CodBuscar
        End If

        Elegido.Dispose()

    End Sub

#End Region

    ''' <summary>
    ''' Deletes the selected detail line after confirmation, renumbers the remaining lines and
    ''' recalculates the totals. Linea is the 1-based number of the selected line, and 0 means
    ''' nothing is selected, in which case only the grid refresh at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim lineaBorrar As Integer

        If Linea <> 0 Then
            Dim resp As New frmMensaje

            resp.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            resp.ShowDialog()

            If resp.DialogResult = DialogResult.Yes Then
                Dim ds As New DataSet

                lineaBorrar = Linea - 1
                ' Linea is reset before the delete, so the selection is cleared even if the delete
                ' fails and a message is shown.
                Linea = 0

                Try
                    detNotaCredito.Rows(lineaBorrar).Delete()
                Catch ex As Exception
                    Call Mensaje("Seleccione una linea!")
                End Try


                'SI ELIMINO ALGUNA LINEA VUELVE A NUMERAR LAS LINEAS DE COMPROBANTE
                For i As Integer = 0 To detNotaCredito.Rows.Count - 1
                    detNotaCredito.Rows(i)("Lin") = i + 1
                Next

                EstadoDetalle = 0

                ' Totals are recomputed only after the renumbering, from the rows that remain.
                Call MakeTotales()

                ' Once the last line is gone, the header groups are unlocked again. GroupBox2 is
                ' unlocked only when neither a sales voucher (TextBox8) nor a sale (TextBox7) has
                ' been entered.
                If detNotaCredito.Rows.Count = 0 Then
                    If TextBox8.Text = "" And TextBox7.Text = "" Then
                        GroupBox2.Enabled = True
                    End If
                    GroupBox4.Enabled = True
                End If
            Else
                ' When the user declines, the grid selection is dropped and focus returns to the
                ' product code so the next line can be typed.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If

            Call LimpiarDetalle()

            resp.Dispose()

        End If

        'SI DEVOLVIO MAS DE UNA LINEA
        If detNotaCredito.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detNotaCredito")
            Dim currentCell As New DataGridCell(detNotaCredito.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = currentCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

    End Sub

#Region " PRECIONO LOS BOTENES NUEVO ZOOM Y VOLCAR "
    ''' <summary>
    ''' Each button is a pair of controls swapped on hover. The first is hidden when the mouse moves
    ''' over it, and the second is shown until the mouse leaves.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub
    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub
    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
#End Region

    ''' <summary>
    ''' Every line-entry field calls MoverLinea with True when it gains focus and False when it
    ''' loses it, so both events must stay wired for each of these six fields.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        Call MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        Call MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        Call MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        Call MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda5_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        Call MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        Call MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        Call MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        Call MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        Call MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        Call MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        Call MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        Call MoverLinea(sender, False)
    End Sub

    ''' <summary>
    ''' Passes the "agregarNuevoDetalle()" keyword through txtFocus and then focuses it, in the same
    ''' way as the "linea" requests.
    ''' </summary>
    Private Sub Nuevo2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        Call EliminarDetalle()
    End Sub


#Region " BUSCAR TABLAS "

    ''' <summary>
    ''' A general lookup: it stores the table, the description expression and the code columns in
    ''' the shared search settings, shows the dialog titled with the table name, and returns the
    ''' chosen key in Campo_clave_tablas. The key is reset first so that a cancelled dialog returns
    ''' 0.
    ''' </summary>
    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim Elegido As New BuscarCodigo
        Dim Resultado As parametros
        Dim Busca As New Funcion.Funcion

        Campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla

        Campo_clave_tablas = "0"

        Elegido.Text = nombre_tabla
        Elegido.ShowDialog()

        If Elegido.DialogResult = Windows.Forms.DialogResult.OK Then
            Resultado = Elegido.ResultadoBusqueda
            Campo_clave_tablas = Resultado.CodBuscar
        End If
        Elegido.Dispose()

    End Sub

#End Region 'BUSCAR CUALQUIER TABLA

#Region "KEY PRESS"

    ''' <summary>
    ''' Client field. Characters not found in Principal.StringCadena are swallowed by forcing
    ''' codigoKey to 0, so Enter and the asterisk work only if that string contains them.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(codigoKey)) = 0 Then
            codigoKey = 0
        Else
            If codigoKey = 13 Then
                TextBox3.Focus()
            End If
            ' The asterisk (code 42) opens the client search. A cancelled search (key 0) clears
            ' the number, tag and name. Otherwise the stored number and the name, formatted as
            ' first name then last name, are fetched by key.
            If codigoKey = 42 Then
                Call Buscar_Tabla_Ultimo( _
                    "CLIENTES", _
                    "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", _
                    "CODCLIENTE", _
                    "NUMCLIENTE", _
                    "Buscar Cliente", "", "", "", _
                    "RUC", "Ruc", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                ' The asterisk is swallowed after the search so that it never appears in the
                ' client number.
                codigoKey = 0
            End If
        End If
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)

        ' Enter (13) moves focus along a fixed chain of fields: voucher type, return number,
        ' seller. Other fields continue the chain further below.
        If codigoKey = 13 Then
            TextBox4.Focus()
        End If
        ' Opens the voucher-type lookup. Key 0 clears the field, and any other key fills the
        ' number and description for this company.
        If codigoKey = 42 Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            If Campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If

        ' A zero key code is swallowed in every handler here. Other keys pass through unchanged.
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)
        If codigoKey = 13 Then
            TextBox13.Focus()
        End If
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the date field jumps to the sales voucher field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)
        If codigoKey = 13 Then
            TextBox8.Focus()
        End If
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Currency lookup. The result is written back without a 0 check, so a cancelled dialog stores
    ''' Tag 0 and fetches both descriptions with key 0.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)
        If codigoKey = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            TextBox6.Tag = Campo_clave_tablas
            TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            e.Handled = True
        End If
        ' Enter continues from the currency to the first exchange rate, then the second, then the
        ' product code.
        If codigoKey = 13 Then
            TxtMoneda1.Focus()
        End If
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)
        If codigoKey = 13 Then
            TxtMoneda2.Focus()
        End If
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)
        If codigoKey = 13 Then
            TextBox9.Focus()
        End If
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The asterisk opens the product search only while cmdGrabar is enabled, but it is swallowed
    ''' in every case. Enter hands "linea" to txtFocus to finish the line.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)
        If codigoKey = 42 Then
            If cmdGrabar.Enabled = True Then
                BuscarProductos()
            End If
            e.Handled = True
        End If
        If codigoKey = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys move through the line fields as a loop: Up from the product code wraps to
    ''' TxtMoneda6, and Down goes to the quantity, skipping the description.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)
        If codigoKey = 13 Then
            TxtMoneda3.Focus()
        End If
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    'cantidad
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)
        If codigoKey = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up from the quantity goes back to the product code, not to the description.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    'precio
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)
        If codigoKey = 13 Then
            TxtMoneda5.Focus()
        End If
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    'sub
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)
        If codigoKey = 13 Then
            TxtMoneda6.Focus()
        End If
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the last amount field finishes the line the same way as on the product code and the
    ''' quantity.
    ''' </summary>
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim codigoKey As Short = Asc(e.KeyChar)
        If codigoKey = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If codigoKey = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

End Class
End Namespace
