' Code-behind for the return-document form: it loads one return record and its lines into the
' screen, handles the toolbar and detail buttons, removes detail lines, opens product and client
' searches, and filters keystrokes in the client box. Loading starts from the key in TextBox1. The
' header comes from sentDevolucion.DsRecorrerDescripcion into dtDescripcion and is bound to the
' controls. The lines are read with sentDevolucion.drDetalle and passed through the detail entry
' controls into detDevolucion one at a time. The removal code shares detDevolucion, detSimcard,
' detDsn and detTarjetas, and depends on the Linea field and on TextBox9.Tag holding the product
' of the chosen line.
Namespace Stock
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the header controls from the record whose key TextBox1 gets from dtCodigo, then loads
    ''' the detail lines and the Dsn, SimCard and Tpy data. It is the only loader here that also
    ''' binds TextBox1 and calls the three Cargar*Binds methods.
    ''' </summary>
    Private Sub AsignarDataBinds()

        ' WinForms throws when a second Binding targets a property that is already bound, so these
        ' two calls must leave every control below without Text or Tag bindings before the Add
        ' calls run.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' TextBox1 takes its value from dtCodigo's current row in this form's BindingContext, so
        ' whatever position dtCodigo is on decides which record gets loaded.
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtCodigo, "CODDEVOLUCION"))


        If IsDBNull(Me.TextBox1.Text) Then
            Exit Sub
        Else
            'limpiar el datatable antes de volver
            'a cargar los datos

            If Val(TextBox1.Text) = 0 Then
                ' Val gives 0 for empty or non-numeric text such as "" or "abc", so nothing is
                ' loaded. Text such as "12abc" gives 12 and carries on.
                Exit Sub
            Else
                dtDescripcion.Rows.Clear()
                ' The old table's rows are cleared before the field is pointed at the new table
                ' that DsRecorrerDescripcion returns.
                dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))

                ' A control can carry two bindings on different properties: Text shows the visible
                ' number and Tag keeps the internal code. The same pair is used for sucursal,
                ' comprobante, moneda, comprobante de venta, venta and vendedor.
                TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
                TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTE"))
                Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

                TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
                TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
                Label30.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))

                TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
                TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
                Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

                TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMDEVOLUCION"))

                Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHADEVOLUCION"))

                TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIMBRADO"))


                TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
                TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
                Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMONEDA"))

                ' Called after the currency fields (TextBox6, Label21) are bound and before any
                ' amount box is bound. AsignarDataBindsBuscar keeps the same order.
                DecimalMoneda()

                TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
                TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))

                TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALEXENTA"))
                TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALGRAVADA"))
                TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
                TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALIVA"))
                TxtMoneda12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDEVOLUCION"))

                TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCOMPROBANTEVENTA"))
                TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTEVENTA"))
                Label23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTEVENTA"))

                TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENTA"))
                TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENTA"))

                TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
                TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENDEDOR"))
                Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))
                Label61.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMDEVOLUCION"))

                TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "ESTADO"))

                ' ESTADO is shown as a checkbox: empty text or "0" unchecks it, and any other
                ' value such as "1" checks it. It has to be read here, while TextBox18 still shows
                ' the bound value.
                If TextBox18.Text = "" Or TextBox18.Text = "0" Then
                    Me.CheckBox1.Checked = False
                Else
                    Me.CheckBox1.Checked = True
                End If

                ' Anything that reads values through the bindings has to stay above these two
                ' calls, because they run again on the same controls.
                LimpiarDatabinds()     'Para arreglar los Errores de BN
                LimpiarDatabindsMoneda()

                ' Each amount box sends its own current text back through TextoSQL. TxtMoneda9 and
                ' TxtMoneda17 are not bound above, so they get whatever text they already held.
                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda12.TextoSQL(TxtMoneda12.Text)
                TxtMoneda17.TextoSQL(TxtMoneda17.Text)

                ' Lines are loaded only after the header, using the same TextBox1 key.
                CargarDetalle()

                ' The default IVA step runs only when Principal.CALCIVA is 1, and it runs after
                ' the lines are in detDevolucion.
                If Principal.CALCIVA = 1 Then
                    IvaPredeterminado()
                End If

                CargarDsnBinds()
                CargarSimCardBinds()
                CargarTpyBinds()

            End If
            
        End If



    End Sub

    ''' <summary>
    ''' Same header load as AsignarDataBinds, with three differences. The query runs before the zero
    ''' check, TextBox1 is not rebound, and the Dsn, SimCard and Tpy data are not loaded. The record
    ''' key is read from TextBox1.Text.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dtDescripcion.Rows.Clear()
        ' The query runs even when TextBox1 holds 0 or non-numeric text, because Val turns that
        ' into 0. The zero check follows afterwards.
        dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))


        If IsDBNull(Me.TextBox1.Text) Then
            Exit Sub
        Else

            If Val(TextBox1.Text) = 0 Then
                Exit Sub
            Else

                TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
                TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTE"))
                Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

                TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
                TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
                Label30.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))

                TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
                TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
                Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

                TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMDEVOLUCION"))

                Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHADEVOLUCION"))

                TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIMBRADO"))


                TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
                TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))
                Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESMONEDA"))

                DecimalMoneda()

                TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
                TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))

                TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALEXENTA"))
                TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALGRAVADA"))
                TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
                TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALIVA"))
                TxtMoneda12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDEVOLUCION"))

                TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCOMPROBANTEVENTA"))
                TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTEVENTA"))
                Label23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTEVENTA"))

                TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENTA"))
                TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENTA"))

                TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
                TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENDEDOR"))
                Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))
                Label61.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMDEVOLUCION"))

                TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "ESTADO"))

                If TextBox18.Text = "" Or TextBox18.Text = "0" Then
                    Me.CheckBox1.Checked = False
                Else
                    Me.CheckBox1.Checked = True
                End If

                ' As in AsignarDataBinds, the CheckBox1 state is taken from the bound ESTADO
                ' before these calls.
                LimpiarDatabinds()     'Para arreglar los Errores de BN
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

                If Principal.CALCIVA = 1 Then
                    IvaPredeterminado()
                End If

            End If

            
        End If


    End Sub

#Region "Buscar Detalles "

    ''' <summary>
    ''' Rebuilds detDevolucion from the stored lines of the current return. Each reader row is
    ''' written into the detail entry controls, MakeDataSet is called while they hold that row, and
    ''' LimpiarDetalle clears them before the next row. The grid is then set up from the result.
    ''' </summary>
    Sub CargarDetalle()

        LimpiarDetalle()

        ' dr is a shared field. The Finally block below closes it whether the loop ends normally
        ' or with an exception.
        dr = sentDevolucion.drDetalle(Val(TextBox1.Text))

        MakeTable()

        Try
            While dr.Read()

                TextBox9.Tag = dr("CODPRODUCTO")
                CodigoLinea.Text = dr("CODLINEA")
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                ClienteExento = dr("CLIENTEEXENTO")
                TxtMoneda3.TextoSQL(dr("CANTIDADDEVUELTA")) ' aca carga en decimales
                Dim Cantidaddev As Decimal
                ' The Decimal comes from the box's formatted text through an implicit String to
                ' Decimal conversion, so the amount is taken after TextoSQL has formatted it.
                Cantidaddev = TxtMoneda3.Text ' Transforma en moneda para hacer los calculos en el programa

                TxtMoneda4.TextoSQL(dr("PRECIOBRUTO"))
                Dim PrecioventaPRO As Decimal
                PrecioventaPRO = TxtMoneda4.Text 'Transforma en moneda para hacer los calculos en el programa
                ' The line total goes to one of two boxes depending on the product's IVA. With
                ' price 1000, quantity 3 and iva 10, TxtMoneda6 gets 3000 and TxtMoneda5 gets 0.
                ' With iva 0 the 3000 goes to TxtMoneda5 instead.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(PrecioventaPRO * Cantidaddev)
                Else 
                    TxtMoneda5.TextoSQL(PrecioventaPRO * Cantidaddev)
                    TxtMoneda6.Text = 0

                End If

                TextBox10.Tag = dr("CODMONEDA")

                ' TextBox10.Tag is given the line's CODMONEDA just above, so both currency calls
                ' run after it is set for this row.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda18.TextoSQL(dr("COSTOULTIMO"))
                TxtMoneda14.TextoSQL(dr("COSTOPROMEDIO"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                TxtMoneda21.TextoSQL(dr("DESC"))

                'Arma el DataSet
                MakeDataSet()

                'Llimpiar los detalles
                LimpiarDetalle()

            End While


        Finally
            ' Closed before the grid work so the reader is released even if the grid setup fails.
            dr.Close()


            'Arma la estructura del DatagGrid
            MakeDataStyle()



            'Carga el DataSet en el Datagrid
            Try
                ' With lines present, the grid is rebound and the last line is made current. With
                ' none, the styles are cleared and the grid is unbound.
                If detDevolucion.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detDevolucion

                    Dim col As Int32 = detDevolucion.Rows.Count - 1


                    ' DataGridCell takes the row number first, so col holds a row index. With 5
                    ' lines the cell is (4, 0), the first column of the last line.
                    Dim cell As DataGridCell = New DataGridCell(col, 0)
                    dgDetalle.CurrentCell = cell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing

                End If
            Catch ex As Exception
                ' Grid errors are shown in a message box and not rethrown, so the caller carries
                ' on.
                MsgBox(ex.ToString)
            End Try
        End Try


    End Sub

#End Region

#Region "Procedimientos de los Botones"

    ''' <summary>
    ''' The toolbar buttons only pass control to the form's record methods, so each button's
    ''' behaviour is defined in those methods.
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
   
#End Region

#Region "Eventos Buscar"
    ''' <summary>
    ''' Volcar2 does its work by writing the marker "linea" into txtFocus and moving focus there.
    ''' The text has to match what the code that reads txtFocus expects.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        ' After the search, focus goes back to TextBox9, which also fires its GotFocus handler and
        ' so MoverLinea(sender, True).
        Buscar()
        TextBox9.Focus()
    End Sub


    ''' <summary>
    ''' Opens the product search over PRODUCTOS, showing DESPRODUCTO and returning CODPRODUCTO as
    ''' the key and CODIGOBARRA as the number. The empty arguments are unused slots.
    ''' </summary>
    Sub Buscar()
        MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
        ' A key of "0" means the search ended without a choice, so TextBox9 keeps its previous
        ' product.
        If MdBuscador.Campo_clave_tablas = "0" Then
            'no hace nada
        Else
            'Una coincidencia fue encontrada
            TextBox9.Tag = Val(MdBuscador.Campo_clave_tablas)
            ' Tag gets the numeric product code and Text gets the barcode, matching the way
            ' CargarDetalle fills TextBox9.
            TextBox9.Text = MdBuscador.Campo_numero_tablas
        End If

    End Sub

#End Region

#Region "Eliminar Detalles de la Devolucion"

    ''' <summary>
    ''' Removes the selected line from detDevolucion together with the SimCard, Dsn and card rows of
    ''' the same product, after the user confirms. It then renumbers Lin, recalculates the totals
    ''' and refreshes the grid. TextBox9.Tag must hold that line's product code when this runs.
    ''' </summary>
    Private Sub EliminarDetalle()

        ' Linea is the 1-based number of the chosen line, and 0 means no line is chosen, in which
        ' case only the grid refresh at the end runs.
        If Me.Linea <> 0 Then

            Dim msj As frmMensaje
            msj = New frmMensaje
            msj.lblMensaje.Text = "Desea eliminar el detalle del comprobante"

            msj.ShowDialog()

            If msj.DialogResult = DialogResult.Yes Then

                Dim i As DataSet = New DataSet
                Dim j As Integer

                j = Me.Linea - 1
                ' Linea is reset before any deletion, so a failed attempt does not leave the line
                ' chosen for a second click.
                Linea = 0

                ' Copies are taken before any change, so the Catch block can put all four tables
                ' back to their state before the click.
                Dim copiaDevolucion As DataTable = detDevolucion.Copy()
                Dim copiaSimcard As DataTable = detSimcard.Copy()
                Dim copiaDsn As DataTable = detDsn.Copy()
                Dim copiaTarjetas As DataTable = detTarjetas.Copy()


                Try
                    ' j is zero-based: with Linea 3, row index 2 is deleted.
                    detDevolucion.Rows(j).Delete()


                    'Eliminar los numeros de Sim card Si hubiere de este producto
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' Every filtered view row is deleted at index k. After each delete the next
                    ' row moves into position k, so k and ix both go down by one and Next comes
                    ' back to the same index. With 3 matching rows, index 0 is deleted three
                    ' times, then k=0 exceeds ix=-1 and the loop exits. With no matches, ix is -1
                    ' and the loop does not run. If Tag is Nothing, the filter text becomes
                    ' "CodProducto =  ", which fails to parse and goes to the Catch.
                    Dim ix As Int64 = detSimcard.DefaultView.Count - 1
                    For k As Int64 = 0 To Fix(ix)
                        If k > ix Then
                            Exit For
                        Else

                            detSimcard.DefaultView.Delete(k)
                            ix = ix - 1
                            k = k - 1

                        End If
                    Next
                    detSimcard.DefaultView.RowFilter = ""
                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        ' Lin is renumbered 1..n in table order once the filter is cleared.
                        ' Remaining Lin values 1, 3, 4 become 1, 2, 3.
                        Dim rows As Integer = detSimcard.Rows.Count - 1
                        j = 0
                        Do While j <= rows
                            'ordeno numero de Lin
                            detSimcard.Rows(j)("Lin") = j + 1
                            j = j + 1
                        Loop
                    End If


                    'Eliminar los numeros de Dsn si hubiere de este producto
                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    Dim ixd As Int64 = detDsn.DefaultView.Count - 1
                    For k As Int64 = 0 To Fix(ixd)
                        If k > ixd Then
                            Exit For
                        Else
                            detDsn.DefaultView.Delete(k)
                            ixd = ixd - 1
                            k = k - 1
                        End If
                    Next
                    detDsn.DefaultView.RowFilter = ""

                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        Dim rows As Integer = detDsn.Rows.Count - 1
                        j = 0
                        Do While j <= rows
                            detDsn.Rows(j)("Lin") = j + 1
                            j = j + 1
                        Loop
                    End If

                    'Elimina Tarjeta
                    detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    Dim ixdt As Int64 = detTarjetas.DefaultView.Count - 1
                    For k As Int64 = 0 To Fix(ixdt)
                        If k > ixdt Then
                            Exit For
                        Else
                            detTarjetas.DefaultView.Delete(k)
                            ixdt = ixdt - 1
                            k = k - 1
                        End If
                    Next
                    detTarjetas.DefaultView.RowFilter = ""
                    If detTarjetas.Rows.Count = 0 Then
                        dgTarjeta.DataSource = Nothing
                    Else
                        Dim rows As Integer = detTarjetas.Rows.Count - 1
                        j = 0
                        Do While j <= rows
                            detTarjetas.Rows(j)("Lin") = j + 1
                            j = j + 1
                        Loop
                    End If

                Catch ex As Exception
                    ' Any error in the block above ends up here. The tables are put back as they
                    ' were before the renumbering and totals below run.
                    MsgBox(ex.Message)
                    RestaurarTabla(detDevolucion, copiaDevolucion)
                    RestaurarTabla(detSimcard, copiaSimcard)
                    RestaurarTabla(detDsn, copiaDsn)
                    RestaurarTabla(detTarjetas, copiaTarjetas)
                End Try



                'ordeno numero de Lin
                Dim rows1 As Integer = detDevolucion.Rows.Count - 1
                j = 0
                Do While j <= rows1
                    detDevolucion.Rows(j)("Lin") = j + 1
                    j = j + 1
                Loop

                ' EstadoDetalle goes back to 0 before the totals are recalculated from what
                ' remains in detDevolucion.
                EstadoDetalle = 0

                'recalcula Totales
                MakeTotales()

                ' Once no lines remain, TextBox7 becomes editable again. GroupBox2 is re-enabled
                ' only when both TextBox8 and TextBox7 are empty.
                If detDevolucion.Rows.Count = 0 Then

                    If TextBox8.Text = "" And TextBox7.Text = "" Then
                        GroupBox2.Enabled = True
                    End If

                    TextBox7.ReadOnly = False
                End If
            Else

                ' Without confirmation nothing is deleted, the grid row is deselected and the user
                ' goes back to product entry.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)

                TextBox9.Focus()

            End If

            LimpiarDetalle()
            ' The dialog is disposed only on the path where it was created, after its DialogResult
            ' has been read.
            msj.Dispose()

        End If

        ' Same grid refresh as CargarDetalle: the last line is made current, or the grid is
        ' unbound when no lines remain.
        If detDevolucion.Rows.Count <> 0 Then
            dgDetalle.DataSource = detDevolucion

            Dim col As Int32 = detDevolucion.Rows.Count - 1


            Dim cell As DataGridCell = New DataGridCell(col, 0)
            dgDetalle.CurrentCell = cell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        End If


    End Sub

    ''' <summary>
    ''' The table is refilled in place and not replaced, so grids and views bound to this DataTable
    ''' stay attached. The filter is cleared first so the restored rows are all visible. Merge
    ''' brings the copied rows back with their row states.
    ''' </summary>
    Private Sub RestaurarTabla(ByVal tabla As DataTable, ByVal copia As DataTable)
        tabla.DefaultView.RowFilter = ""
        tabla.Clear()
        tabla.Merge(copia)
    End Sub

#End Region

#Region "MouseMove"
    ''' <summary>
    ''' Each icon is a pair of overlaid controls: hovering over the "1" image shows the "2" image,
    ''' and leaving the "2" image swaps them back. The click handlers here sit on Nuevo2, Zoom2 and
    ''' Volcar2.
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

#Region "GotFocus"
    ''' <summary>
    ''' The six detail entry fields all call MoverLinea, passing True on GotFocus and False on
    ''' LostFocus, with the field itself as sender.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub
#End Region

#Region "LostFocus"
    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub
#End Region

#Region "Botones"

    ''' <summary>
    ''' Same txtFocus hand-off as Volcar2, with the marker "agregarNuevoDetalle()".
    ''' </summary>
    Private Sub Nuevo2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Borrar2 removes the line chosen through Linea.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Filters keys in the client box. Only characters found in Principal.StringCadena get through.
    ''' Enter moves to the next empty header field, and * opens the client search.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim intAscSinCaracteresEspeciales As Short
        intAscSinCaracteresEspeciales = Asc(e.KeyChar)


        ' Any character missing from Principal.StringCadena is turned into 0 and swallowed at the
        ' end, so Enter and * work only when those characters are in that string. For example, 'A'
        ' passes through if listed and is dropped if not.
        If InStr(Principal.StringCadena, Chr(intAscSinCaracteresEspeciales)) = 0 Then
            intAscSinCaracteresEspeciales = 0
        End If

        ' Enter moves focus to the first empty field among TextBox3, TextBox4 and the date
        ' (FechaCadena ""). When all three are filled, focus goes to TextBox9 to start entering
        ' lines.
        If intAscSinCaracteresEspeciales = 13 Then
            If TextBox3.Text = "" Then
                TextBox3.Focus()

            ElseIf TextBox4.Text = "" Then
                TextBox4.Focus()

            ElseIf Fecha1.FechaCadena = "" Then
                Fecha1.Focus()

            Else
                TextBox9.Focus()

            End If
        End If


        If intAscSinCaracteresEspeciales = 42 Then
            ' Añadir asterisco.

            MdBuscador.Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")

            ' "0" means the search was closed without a choice, so the current client stays in
            ' place.
            If MdBuscador.Campo_clave_tablas = "0" Then

            Else

                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Me.Label19.Text = MdBuscador.Campo_descripcion_tablas
            End If

            ' The * opens the search and is not typed into the box.
            e.Handled = True
        End If

        ' Characters rejected by the filter above are swallowed here.
        If intAscSinCaracteresEspeciales = 0 Then
            e.Handled = True
        End If

    End Sub
#End Region

End Class
End Namespace
