' Drives the toolbar and navigation of the stock transfer form: it walks a list of transfer codes,
' loads the selected transfer's header into bound controls and its lines into the detail grid, and
' deletes whole transfers or single detail lines. The navigation methods share a set order:
' VerificarDatos refreshes the code list in dsRecorrer when the CargarDatos flag is raised, the
' binding position is moved, and AsignarDataBinds fills the header from dsMovertransferencia and
' then rebuilds the detail through CargarDetalle. CargarDetalle builds each grid row by filling
' the line entry controls from a data reader and calling MakeDataSet, so those controls double as
' a staging area. After a successful delete, Eliminar raises CargarDatos so the next navigation
' reloads the code list. The remaining handlers swap hover images and call MoverLinea when detail
' fields gain or lose focus.
Imports Funcion.sentFuncion
Imports System.Threading.Thread
Imports System.Data.SqlClient
Imports BaseDeDatos.ConectarOLEdb

Namespace stock
Partial Public Class Transferencia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the displayed transfer only after two checks pass: the voucher date must not be
    ''' earlier than the last inventory date of any line's product at either branch, and no
    ''' accounting entry may reference the transfer. The user must also confirm in a dialog.
    ''' </summary>
    Private Sub Eliminar()
        'Revision de fechas de inventario inicial'
        Dim a As Integer
        ' Rows is 1-based in this loop and pos converts back to the 0-based index. One failing
        ' product at either branch stops the whole delete and sends focus to the line entry field.
        For a = 1 To dettransferencia.Rows.Count
            Dim pos As Integer = a - 1
            ultimoinventario = ""
            ' TextBox2.Tag holds the origin branch key (bound to CODSUCURSAL in AsignarDataBinds).
            ultimoinventario = sentFuncion.fechaUltimoInventario(dettransferencia.Rows(pos).Item("codproducto"), TextBox2.Tag)
            If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " & dettransferencia.Rows(pos).Item("codigo") & "...!")
                TextBox9.Focus()
                Exit Sub
            End If

            ultimoinventario = ""
            ' Same check against the destination branch, whose key TextBox7.Tag gets from
            ' sucursaldestino.
            ultimoinventario = sentFuncion.fechaUltimoInventario(dettransferencia.Rows(pos).Item("codproducto"), TextBox7.Tag)
            If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " & dettransferencia.Rows(pos).Item("codigo") & "...!")
                TextBox9.Focus()
                Exit Sub
            End If
        Next
        ' Val turns non-numeric text into 0 and CLng makes it a whole number before it goes into
        ' the SQL. A result above zero is taken to mean an entry in MOVIASIENTOMOVI already points
        ' at this transfer.
        Dim j = sentFuncion.Maximo("CODTRANSFERENCIA" _
             , "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim)) & " ")
        If j > 0 Then
            Mensaje("Este transferencia no se puede eliminar porque ya fue generado el asiento correspondiente")
        Else
            Dim m As New frmMensaje
            m.lblMensaje.Text = "Desea eliminar el Comprobante"
            m.ShowDialog()

            If m.DialogResult = DialogResult.Yes Then
                ' Passes the branch and voucher keys from the Tag properties, the detail table and
                ' the base-currency values of the exchange-rate fields. A False return leaves the
                ' form as it is and only shows a message.
                If senttransferencia.eliminar(TextBox1.Text, TextBox2.Tag, TextBox7.Tag _
                                            , dettransferencia, TextBox4.Text _
                                            , TextBox3.Tag, TextBox5.Tag, EmpCodigo _
                                            , TxtMoneda1.TxtMonedaBase _
                                            , TxtMoneda2.TxtMonedaBase, TextBox5.Text _
                                            , TxtMoneda12.TxtMonedaBase, Principal.UsuCodigo) Then
                    Mensaje("Registro eliminado correctamente")
                    ' Raising CargarDatos makes the next VerificarDatos call reload dsRecorrer, so
                    ' the deleted code drops out of the navigation list.
                    CargarDatos = True
                    limpiar()
                    limpiarDetalle()
                    cmdNuevo.Select()
                    MakeTable()
                    MakeDataStyle()
                    myDataSet = New DataSet("dettransferencia")
                    Me.dgDetalle.DataSource = myDataSet.tables("dettransferencia")
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            m.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Moves to the first code in dsRecorrer. EstadoDetalle is reset to 0 and the code list is
    ''' refreshed if needed before the position changes.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()

        ' Setting Position on the form's CurrencyManager for dsRecorrer's "Table" is what changes
        ' the code that TextBox1 shows once AsignarDataBinds rebinds it.
        BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)

        ' An empty TextBox1 means the list has no current row, so no detail is loaded.
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()

        ' CurrencyManager clamps Position to the last row, so pressing Siguiente on the last
        ' transfer keeps it displayed.
        BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)

        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()

        ' Position cannot go below 0, so pressing Anterior on the first transfer keeps it
        ' displayed.
        BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)

        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()

        ' Count - 1 is the index of the last row; for example, 12 codes give position 11.
        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)

        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the list of transfer codes only when CargarDatos is set, then clears the flag so
    ''' later navigation reuses the same DataSet.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dsRecorrer.Clear()
            ' The list is filtered by the EmpCodigo, SucCodigo and Principal.UsuNivel arguments.
            dsRecorrer = senttransferencia.DsRecorrerCodigo(EmpCodigo, SucCodigo, Principal.UsuNivel)
            ' The grid briefly shows the code list here. CargarDetalle later points it back at the
            ' detail table.
            dgDetalle.DataSource = dsRecorrer
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every header binding from scratch. All old bindings are cleared first because
    ''' adding a second binding for the same property of a control throws.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()

        Label21.DataBindings.Clear()
        Label22.DataBindings.Clear()
        Label25.DataBindings.Clear()
        Label26.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()

        Label1.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label14.DataBindings.Clear()
        Label20.DataBindings.Clear()

        TextBox8.DataBindings.Clear()
        Label19.DataBindings.Clear()

        Label29.DataBindings.Clear()

        ComboBox1.DataBindings.Clear()

        ' TextBox1 binds through the form's BindingContext, so it shows the code at the current
        ' navigation position. Every other field is loaded with that code as the key.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODtransferencia"))

        ' With no current code, the rest of the header stays unbound and empty.
        If TextBox1.Text.Length > 0 Then
            dsMovertransferencia.Dispose()
            dsMovertransferencia.Clear()

            ' Replaces the header DataSet with the one for this code. All following bindings read
            ' its first row.
            dsMovertransferencia = senttransferencia.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
            ' Text holds the number the user sees and Tag holds the internal key. Eliminar and the
            ' save logic read the Tag values.
            TextBox2.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODSUCURSAL"))
            Label1.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESSUCURSAL"))
            TextBox3.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCOMPROBANTE"))
            Label20.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCOMPROBANTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMtransferencia"))
            TextBox5.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.FECHAtransferencia"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODMONEDA"))

            TextBox7.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.sucursaldestino"))
            TextBox7.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.numsucursaldes"))
            Label6.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESSUCURSALDES"))

            TxtMoneda1.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.COTIZACION2"))
            TextBox12.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.mottraslado"))
            TextBox13.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.fechaexpedicion"))
            TextBox14.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.codciudad"))
            TextBox14.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.numciudad"))
            Label21.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.desciudad"))
            TextBox15.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.coddepartamento"))
            TextBox15.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.numdepartamento"))
            Label22.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.desdepartamento"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.codciudad1"))
            TextBox16.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.numciudad1"))
            Label25.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.desciudad1"))
            TextBox17.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.coddepartamento1"))
            TextBox17.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.numdepartamento1"))
            Label26.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.desdepartamento1"))
            TxtMoneda7.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.KILOMETRORECO"))
            Label29.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.RUA"))
            ' Rua is read right after the binding is added, because adding the binding pushes the
            ' bound value into Label29 at once.
            Rua = Label29.Text

            TextBox8.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCLIENTE"))
            TextBox8.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMCLIENTE"))
            Label19.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NOMBRECLIENTE"))
            TextBox11.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODVEHICULO"))
            TextBox11.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMVEHICULO"))
            Label14.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESVEHICULO"))

            ' A throwaway label parented to the form gets a BindingContext, so the binding can
            ' push the electronico column into its Tag. The value is compared to 1 to decide
            ' whether the electronic-document status is shown, and the label is then disposed.
            With New Label
                .Enabled = True
                .Parent = Me
                .Visible = True
                .DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.electronico"))
                lblDatoComprobanteDE.Visible = (.Tag = 1)
                ' The status text is built even when the label stays hidden. It is looked up by
                ' the transfer code in TextBox1.
                lblDatoComprobanteDE.Text = String.Concat("Estado Comprobante Electronico: ", FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(TextBox1.Text.Trim), FacturacionElectronica.NotaRemisionDE.getDatosTabla(False)))
                .Dispose()
            End With

            ComboBox1.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODTIPOCLIENTE"))
            ' The combo's selection comes from a TIPOCLIENTE lookup keyed by the CODTIPOCLIENTE
            ' value just bound into ComboBox1.Tag.
            ComboBox1.SelectedValue = sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", ComboBox1.Tag, EmpCodigo)

            ' Removing these bindings after the values are pushed leaves the controls holding the
            ' loaded text. Later edits to them no longer flow back into dsMovertransferencia.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda12.DataBindings.Clear()

            TextBox12.DataBindings.Clear()
            TextBox13.DataBindings.Clear()
            TextBox14.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            TextBox17.DataBindings.Clear()
            TxtMoneda7.DataBindings.Clear()

            Label21.DataBindings.Clear()
            Label22.DataBindings.Clear()
            Label25.DataBindings.Clear()
            Label26.DataBindings.Clear()
            Label29.DataBindings.Clear()

            ' TextoSQL is applied again to the current text now that the currency fields are
            ' unbound. TxtMoneda12 has no binding in this method and keeps whatever text it
            ' already held.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TxtMoneda12.TextoSQL(TxtMoneda12.Text)

            'Detalle ' 
            CargarDetalle()
        End If

    End Sub

    ''' <summary>
    ''' Loads the header for a code passed in directly, such as a search result, instead of the code
    ''' at the navigation position. It binds a smaller set of fields and leaves the city,
    ''' department, distance and RUA fields untouched. The electronic status lookup and
    ''' CargarDetalle still read TextBox1.Text, so TextBox1 must already hold the searched code when
    ''' this runs.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()

        Label1.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label20.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label14.DataBindings.Clear()
        ComboBox1.DataBindings.Clear()

        dsMovertransferencia.Dispose()
        dsMovertransferencia.Clear()
        ' Val on the Long parameter gives the same number as a Double, which the descriptor query
        ' takes as the key.
        dsMovertransferencia = senttransferencia.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMtransferencia"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.FECHAtransferencia"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODMONEDA"))

        TextBox7.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.sucursaldestino"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.numsucursaldes"))
        Label6.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESSUCURSALDES"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.COTIZACION2"))

        TextBox8.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCLIENTE"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NOMBRECLIENTE"))
        TextBox11.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODVEHICULO"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMVEHICULO"))
        Label14.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESVEHICULO"))

        ' Same throwaway-label technique as in AsignarDataBinds, used to read the electronico
        ' flag.
        With New Label
            .Enabled = True
            .Parent = Me
            .Visible = True
            .DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.electronico"))
            lblDatoComprobanteDE.Visible = (.Tag = 1)
            lblDatoComprobanteDE.Text = String.Concat("Estado Comprobante Electronico: ", FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(TextBox1.Text.Trim), FacturacionElectronica.NotaRemisionDE.getDatosTabla(False)))
            .Dispose()
        End With

        ComboBox1.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODTIPOCLIENTE"))
        ComboBox1.SelectedValue = sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", ComboBox1.Tag, EmpCodigo)

        ' Unbinding after the load keeps the displayed values without tying the controls to the
        ' DataSet.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()

        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()


        TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        'Detalle' 
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Rebuilds the detail grid for the transfer in TextBox1 on a fresh DataSet. Each reader row is
    ''' written into the line entry controls and then captured by MakeDataSet, so the same steps
    ''' that enter a line by hand also load saved lines.
    ''' </summary>
    Public Sub CargarDetalle()
        myDataSet = New DataSet()

        ' MakeTable runs on the new DataSet before any row is captured, and limpiarDetalle empties
        ' the entry controls first.
        MakeTable()
        limpiarDetalle()

        dr = senttransferencia.drDetalle(TextBox1.Text)
        Try
            Do While dr.Read()
                TextBox9.Text = dr("codigobarra")
                TextBox10.Text = dr("desproducto")
                TxtMoneda3.Text = dr("cantidadtranferencia")
                TxtMoneda4.Text = dr("costoultimo")

                TxtMoneda5.Text = dr("precio")
                ' The line total is last cost times quantity, using the base values. For example,
                ' a cost of 1500 and a quantity of 4 give 6000.
                TxtMoneda6.Text = TxtMoneda4.TxtMonedaBase * TxtMoneda3.TxtMonedaBase

                TextBox10.Tag = dr("codmoneda")

                TxtMoneda18.Text = dr("costoultimo")
                ' When a saved line is loaded, TxtMoneda19 to TxtMoneda21 are set to zero, while
                ' TxtMoneda18 and TxtMoneda30 take the last and average costs.
                TxtMoneda19.Text = 0
                TxtMoneda20.Text = 0
                TxtMoneda21.Text = 0
                TxtMoneda30.Text = dr("costopromedio")

                ' Bindings on the amount fields are dropped before TextoSQL so the values come
                ' only from the reader.
                TxtMoneda3.DataBindings.Clear()
                TxtMoneda4.DataBindings.Clear()
                TxtMoneda5.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                ' CotizacionMonedaProducto runs with the line's currency already in TextBox10.Tag
                ' and before MakeDataSet, so the captured row uses the converted amounts.
                CotizacionMonedaProducto()

                MakeDataSet()

                ' The entry controls are cleared after each row so the next iteration starts
                ' blank, and the form ends with an empty entry line.
                limpiarDetalle()
            Loop
        Finally
            ' In the Finally block the reader is closed and the grid is rebound even if a read or
            ' conversion throws partway through, which shows the rows loaded up to that point.
            dr.Close()
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("dettransferencia")
        End Try
        senttransferencia.drDetalle(TextBox1.Text).Close()
    End Sub

    ''' <summary>
    ''' The toolbar buttons only hand off to the form's action methods, so each action can also be
    ''' run without a click.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Puts "linea" into txtFocus and focuses it. txtFocus's own handlers react to that marker
    ''' text.
    ''' </summary>
    Private Sub Volcar2_Click(sender As Object, e As EventArgs)
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' The hover version of the zoom button opens the search.
    ''' </summary>
    Private Sub Zoom2_Click(sender As Object, e As EventArgs) Handles Zoom2.Click
        buscar()
    End Sub
    Private Sub Copiar2_Click(sender As Object, e As EventArgs) Handles Copiar2.Click

    End Sub
    ''' <summary>
    ''' Removes the selected detail line after confirmation. Linea is the 1-based line number and 0
    ''' means no line is selected, in which case nothing happens.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim m As New frmMensaje
            m.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            m.ShowDialog()

            If m.DialogResult = DialogResult.Yes Then
                Dim dt As New DataSet
                Dim nlinea As Integer = Linea - 1
                ' Linea - 1 turns the line number into the row index.
                dettransferencia.Rows(nlinea).Delete()
                ' Lin is rewritten as position plus one for every row left in Rows. For example,
                ' rows at positions 0, 1 and 2 get Lin values 1, 2 and 3.
                For i As Integer = 0 To dettransferencia.Rows.Count - 1
                    dettransferencia.Rows(i).Item("Lin") = i + 1
                Next
                ' The grid is restyled and rebound, the entry fields and EstadoDetalle are reset,
                ' and MakeTotales runs after the row is removed.
                MakeDataStyle()
                dgDetalle.DataSource = myDataSet.tables("dettransferencia")
                limpiarDetalle()
                EstadoDetalle = 0
                MakeTotales()
            End If
            m.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Hover effect built from two stacked controls: moving over Nuevo1 swaps in Nuevo2. Because
    ''' Nuevo2 is now under the cursor, the swap back is handled on Nuevo2's MouseLeave.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(sender As Object, e As MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(sender As Object, e As EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub
    
    ''' <summary>
    ''' The same two-control hover swap for the zoom buttons.
    ''' </summary>
    Private Sub Zoom1_MouseMove(sender As Object, e As MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(sender As Object, e As EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub


    ''' <summary>
    ''' The same two-control hover swap for the Volcar buttons.
    ''' </summary>
    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' When a detail entry field gets focus, MoverLinea is called with True. When the field loses
    ''' focus, it is called with False.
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

    Private Sub txtmoneda6_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

    ''' <summary>
    ''' Leaving a detail entry field calls MoverLinea with False, the counterpart of the GotFocus
    ''' handlers above.
    ''' </summary>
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

End Class
End Namespace
