' Drives the buttons, record navigation and data loading of a form that shows goods received
' against a purchase remission. The navigation methods move through dsRecorrer, which
' VerificarDatos reloads only while CargarDatos is True. Each position change runs
' AsignarDataBinds, which fetches the matching header into dsMoverCompras and binds it to the
' header controls. CargarDetalle or CargarDetalleComprobante then rebuilds the detRecepcion grid
' from a data reader. Eliminar and RecepcionTotal reset the form and set CargarDatos, so the next
' navigation step starts from fresh data.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports FacturaEsquema
Imports Funcion
Imports MetroFramework

Namespace Stock
Partial Public Class ReciboMercaderiaRemisionCompras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation, then deletes the receptions of the shown remission. The Tag values of
    ''' TextBox4, TextBox17 and TextBox29 and the current grid table are passed on, so they must
    ''' still hold the loaded record when the user confirms.
    ''' </summary>
    Private Sub Eliminar()
        limpiarDetalle()
        Dim frmMens As New frmMensaje
        Dim iresp As Integer
        Dim id_estado As Long

        frmMens.lblMensaje.Text = "Desea eliminar las Recepciones de este comprobante,se borrará todo el historial"
        frmMens.ShowDialog()
        If frmMens.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' id_estado is the highest ESTADO stored for the remission code held in TextBox29.Tag,
            ' and it goes with the delete call.
            id_estado = sentFuncion.Maximo("ESTADO", "REMISIONCOMPRAS WHERE CODREMISIONCOMPRA = " & TextBox29.Tag & " ")
            If sentRecepcionMercaderia.Eliminar(Val(TextBox4.Tag), detRecepcion, TextBox17.Tag, Principal.EmpCodigo, TextBox29.Tag, id_estado, Principal.UsuCodigo) = True Then
                Mensaje("Registro eliminado correctamente")
                limpiar()
                ' Setting CargarDatos makes the next Primero, Siguiente, Anterior or Ultimo reload
                ' dsRecorrer, so the deleted record is no longer in the navigation set.
                CargarDatos = True
                limpiarDetalle()
                ' The form is left ready for a new entry rather than on an empty record.
                RecepcionTotal()

            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        ' The dialog is disposed whether the user answered Yes or not.
        frmMens.Dispose()
    End Sub

#Region "Metodos para Recorrer Registros"
    'Nota: El evento position changed no permite que sea reemplazado por el metodo de recargar valores
    ' el Recorrer registros necesita que se ejecute el metodo recargar para poblar el dataset cada vez que 
    ' se crea o modifica un nuevio registro, por tanto al crear un metodo y llamar al evento incursionariamos
    ' en un codigo recursivo inficnito que probocaria caida de sistema o falta de memoria 
    Public Sub Primero()   ' Integermos el evento Position changed
        ' EstadoDetalle is reset before every move, and the same four steps repeat in Siguiente,
        ' Anterior and Ultimo: reset, reload if needed, move, rebind.
        EstadoDetalle = 0  ' Variable agregada para controlar la salida de datos del detalle
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0  ' Variable agregada para controlar la salida de datos del detalle
        VerificarDatos()
        ' The currency manager keeps Position inside the row range, so Siguiente on the last row
        ' and Anterior on the first row stay where they are.
        BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0  ' Variable agregada para controlar la salida de datos del detalle
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0  ' Variable agregada para controlar la salida de datos del detalle
        VerificarDatos()
        ' Count - 1 is the last row; with 5 rows the position becomes 4.
        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    ''' <summary>
    ''' Reloads the navigation dataset only once after CargarDatos is set, then clears the flag, so
    ''' moving between records does not query the database each time.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            'Primero Limpiamos el dataset
            dsRecorrer.Clear()
            dsRecorrer = sentRecepcionMercaderia.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
#End Region

#Region "Asignadores de Campos  con Tables del DataSet"

    ' Esta funcion permite instanciar dsMover y reemplazar sus valores por el de dsLocal

    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codcompra"))
        ' prueba keeps the value bound from codcompra before TextBox1 is overwritten. That value
        ' is then used as CODREMISIONCOMPRA to look up CODCOMPRA. For example, a bound 15 whose
        ' remission row has CODCOMPRA 8 leads to DsRecorrerDescripcion(15, 8, company).
        Dim prueba As Integer = Val(TextBox1.Text.Trim)
        TextBox1.Text = sentFuncion.ExecuteScalar("SELECT CODCOMPRA AS CODIGO FROM REMISIONCOMPRAS WHERE CODREMISIONCOMPRA = " & Val(TextBox1.Text.Trim) & " ")
        dsMoverCompras.Dispose()
        dsMoverCompras.Clear()
        dsMoverCompras = sentRecepcionMercaderia.DsRecorrerDescripcion(prueba, Val(TextBox1.Text.Trim), Principal.EmpCodigo) ' Cargamos los datos mediante el procedimiento

        ' Each Text binding shows the visible number, and the paired Tag binding keeps the
        ' internal code that Eliminar and the detail loaders later read.
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.PROVEEDOR"))


        TextBox35.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMTIPOCOMPRORE"))
        TextBox35.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCOMPROBANTERE"))
        Label57.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESCOMPROBANTERE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMCOMPRA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.FECHACOMPRA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCOMPRA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.OBSERVACION"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMREMISION"))
        TextBox30.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.FECHARECEPCION"))
        TextBox31.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.FECHATERMINO"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODREMISION"))


        ' ESTADO goes into CheckBox2.Tag and is turned into the checked state below, after all
        ' bindings exist.
        CheckBox2.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.ESTADO"))
        DecimalMoneda()



        TextBox17.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESSUCURSAL"))
        ' OrElse stops at a DBNull tag, so a missing ESTADO is never compared with 0 and simply
        ' leaves the box unchecked.
        If IsDBNull(CheckBox2.Tag) OrElse CheckBox2.Tag = 0 Then
            CheckBox2.Checked = False
        Else
            CheckBox2.Checked = True
        End If
        LimpiarDatabinds()
        ' The detail is loaded last because CargarDetalle reads TextBox29.Tag and TextBox1.Text,
        ' which are only filled by the bindings above.
        CargarDetalle()
    End Sub
    ''' <summary>
    ''' Loads a purchase header through DsRecorrerDescripcion2, using only the value in TextBox1.
    ''' The remission fields, observation and state are not bound here, and the detail comes from
    ''' CargarDetalleComprobante.
    ''' </summary>
    Private Sub CargarDatosComprobante(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverCompras.Dispose()
        dsMoverCompras.Clear()
        dsMoverCompras = sentRecepcionMercaderia.DsRecorrerDescripcion2(Val(TextBox1.Text.Trim), Principal.EmpCodigo) ' Cargamos los datos mediante el procedimiento

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.PROVEEDOR"))


        TextBox3.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMCOMPRA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.FECHACOMPRA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCOMPRA"))

        DecimalMoneda()


        TextBox17.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESSUCURSAL"))
        LimpiarDatabinds()
        CargarDetalleComprobante()

    End Sub

    ''' <summary>
    ''' Shows the remission whose code is parametro_busqueda. Both lookups below use that code as
    ''' CODREMISIONCOMPRA.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverCompras.Dispose()
        dsMoverCompras.Clear()
        ' prueba takes the value in TextBox1 before it is replaced by the CODCOMPRA of the
        ' searched remission.
        Dim prueba As Integer = TextBox1.Text
        TextBox1.Text = sentFuncion.ExecuteScalar("SELECT CODCOMPRA AS CODIGO FROM REMISIONCOMPRAS WHERE CODREMISIONCOMPRA = " & parametro_busqueda & "")
        ' ISNULL turns a missing ESTADO into 0, so estado is 0 or the stored state.
        Dim estado As Integer = sentFuncion.ExecuteScalar("SELECT ISNULL(ESTADO,0) AS ESTADO FROM REMISIONCOMPRAS WHERE CODREMISIONCOMPRA = " & parametro_busqueda & " ")
        dsMoverCompras = sentRecepcionMercaderia.DsRecorrerDescripcion(prueba, TextBox1.Text.Trim, Principal.EmpCodigo) ' Cargamos los datos mediante el procedimiento

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.PROVEEDOR"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESCOMPROBANTE"))


        TextBox35.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMTIPOCOMPRORE"))
        TextBox35.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCOMPROBANTERE"))
        Label57.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESCOMPROBANTERE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMCOMPRA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.FECHACOMPRA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCOMPRA"))

        TextBox29.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMREMISION"))
        TextBox30.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.FECHARECEPCION"))
        TextBox31.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.FECHATERMINO"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODREMISION"))

        TextBox6.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.OBSERVACION"))
        ' Here ESTADO is bound to CheckBox1.Tag, while the visible check on CheckBox2 is driven by
        ' the estado value read above.
        CheckBox1.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.ESTADO"))
        DecimalMoneda()


        TextBox17.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESSUCURSAL"))
        If estado = 0 Then
            CheckBox2.Checked = False
        Else
            CheckBox2.Checked = True
        End If

        LimpiarDatabinds()
        CargarDetalle()
        ' CheckBox2 is set again after CargarDetalle, so the state left on screen always comes
        ' from estado.
        If estado = 0 Then
            CheckBox2.Checked = False
        Else
            CheckBox2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the grid from the detail of the purchase in TextBox1 via drDetalleCompras2. Each
    ''' row's values are placed in the line-entry controls before MakeDataSet(0) is called, and the
    ''' controls are cleared before the next row.
    ''' </summary>
    Public Sub CargarDetalleComprobante()
        limpiarDetalle()
        myDataSet = New DataSet

        dr = sentRecepcionMercaderia.drDetalleCompras2(Val(TextBox1.Text))

        MakeTable()
        MakeTableDetCompra()
        Try
            While dr.Read()


                TextBox9.Tag = dr("CODPRODUCTO")
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TextBox12.Text = dr("CODREMISION")
                Dim prod As String = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

                TxtMoneda3.Text = dr("CANTIDADCOMPRA")
                TxtMoneda2.Text = dr("CANTIDADRECEPCION")
                ' TxtMoneda13 starts at 0 in this loader, while CargarDetalle fills it with the
                ' received quantity.
                TxtMoneda13.Text = 0
                ' TxtMoneda4 takes the quantity that Recepcion_Compras returns for the product
                ' code found by barcode, the purchase and the remission of the row.
                TxtMoneda4.Text = sentRecepcionMercaderia.Recepcion_Compras(prod, TextBox1.Text, dr("CODREMISION"))

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)


                ' An empty quantity is replaced by 0, because converting an empty string to
                ' Decimal in the subtraction below would throw.
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                Dim faltante As Decimal
                ' faltante is the ordered quantity minus the received one; ordering 10 and
                ' receiving 4 gives 6.
                faltante = TxtMoneda3.Text - TxtMoneda2.Text

                Dim act As Long = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, "")

                MakeDataSet(0)
                limpiarDetalle()
            End While
        Finally
            ' The reader is closed in Finally, so a failure while reading rows does not leave the
            ' connection's reader open.
            dr.Close()
            MakeDataStyle()

            Try
                MakeDataStyle()
                dgDetalle.DataSource = detRecepcion
                ' Selects the last row added, so with 3 rows the current index becomes 2. Any
                ' error while binding the grid is shown in a message box instead of propagating.
                dgDetalle.CurrentRowIndex = detRecepcion.Rows.Count - 1
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Builds the grid from the detail of the remission in TextBox29.Tag for the purchase in
    ''' TextBox1, staging each row in the line-entry controls in the same way as
    ''' CargarDetalleComprobante.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet

        dr = sentRecepcionMercaderia.drDetalleCompras(Val(TextBox29.Tag), Val(TextBox1.Text))

        MakeTable()
        MakeTableDetCompra()
        Try
            While dr.Read()


                TextBox9.Tag = dr("CODPRODUCTO")
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TextBox12.Text = dr("CODREMISION")
                Dim prod As String = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

                TxtMoneda3.Text = dr("CANTIDADCOMPRA")
                TxtMoneda2.Text = dr("CANTIDADRECEPCION")
                ' TxtMoneda13 receives the same received quantity as TxtMoneda2.
                TxtMoneda13.Text = dr("CANTIDADRECEPCION")
                TxtMoneda4.Text = sentRecepcionMercaderia.Recepcion_Compras(prod, TextBox1.Text, dr("CODREMISION"))

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                MakeDataSet(0)
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()

            Try
                ' When no rows were staged, the grid's styles and source are removed so nothing
                ' from the previous record stays visible.
                If detRecepcion.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detRecepcion")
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

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RecepcionTotal()
    End Sub
    ''' <summary>
    ''' Prepares the form for a new reception: clears the fields, fills today's dates, marks Nuevo
    ''' and requires the REM voucher type before any entry field is enabled.
    ''' </summary>
    Private Sub RecepcionTotal()


        limpiar()
        limpiarDetalle()
        ' The purchase date is only filled in when Principal.generaremision is 0.
        If Principal.generaremision = 0 Then
            TextBox5.Text = funFecha()
        End If

        TextBox30.Text = funFecha()
        TextBox31.Text = funFecha()
        If TextBox30.Text = "" Then
            TextBox30.Text = funFecha()
        End If
        TextBox11.Text = 0
        TextBox13.Text = 0
        Dim TipoComprobante As String = TextBox3.Text
        ' Blanquear controles y set foco 
        Nuevo = True
        Principal.nomImpresora = ""

        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"


        ' If the REM voucher type is missing for the company, the operation is cancelled and the
        ' method exits before the remission fields are shown or enabled.
        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "REM", Principal.EmpCodigo) = True Then
            TextBox35.Text = "REM"
            TextBox29.Enabled = True
            TextBox35.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "REM", Principal.EmpCodigo, "")
            ' codcompro keeps the REM voucher code for later use by the form.
            codcompro = TextBox35.Tag
        Else
            Cancelar()
            Mensaje("No existe el tipo de comprobante REM (Remisión) previsto para este movimiento!")
            TextBox35.Tag = 0
            TextBox35.Text = ""
            Exit Sub
        End If

        ' Only after REM is confirmed are the remission labels and fields made visible and the
        ' header fields made editable.
        Label48.Visible = True
        Label49.Visible = True
        Label50.Visible = True
        Label56.Visible = True
        Label57.Visible = True
        TextBox29.Visible = True
        TextBox35.Visible = True
        TextBox30.Visible = True
        TextBox31.Visible = True
        TextBox6.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox3.ReadOnly = False
        TextBox4.ReadOnly = False
        TextBox5.ReadOnly = False
        TextBox30.ReadOnly = False
        TextBox31.ReadOnly = False
        TextBox3.Focus()
        Dim canDecimales As Integer
        Dim decimales As Decimal

    End Sub


    ''' <summary>
    ''' Reads the sequence data for the CON voucher type of this machine, company and branch into
    ''' Timbrado and the validity dates.
    ''' </summary>
    Public Sub traerdatosempresa()

        Try
            Dim dato As Integer


            dato = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "CON", Principal.EmpCodigo, "")
            ' A missing CON type is only reported; the lookup below still runs, with code 0.
            If dato = 0 Then
                Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
            End If
            dr = sentdetpc.Ultimo(dato, Principal.IpMaquina2, Principal.EmpCodigo, Principal.SucCodigo)
            Try
                ' If several rows come back, the last one read sets the three values.
                While dr.Read()
                    Timbrado = dr("NROTIMBRADO")
                    iniciovigencia = dr("FECHAVALIDEZINICIO")
                    finvigencia = dr("FECHAVALIDEZFIN")
                End While
            Catch Exce As Exception
                ' The inner handler rethrows so Finally closes the reader, and the outer handler
                ' then clears the values and reports the message.
                Throw
            Finally
                dr.Close()
            End Try
        Catch ex As Exception
            ' After any failure the three fields are reset to Nothing, so no partial data from an
            ' earlier read remains.
            Timbrado = Nothing
            iniciovigencia = Nothing
            finvigencia = Nothing
            Mensaje("Error al leer la secuencia: " & ex.Message)
        End Try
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

#Region "Mover Line"
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' txtFocus gets the text "linea" and the focus, recording which part of the form the
        ' action came from.
        txtFocus.Text = "linea" ' Siempre en un Volcar 2 hay que fijarse cual puso el Foco para setearlo despues
        txtFocus.Focus()
    End Sub
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        ' El botón que está quieto, lo previsualizo con el foco, para que el usuario crea que está "presionado"
        Volcar1.Visible = False
        ' Volcar1 and Volcar2 are swapped on mouse over and back on mouse leave, so the button
        ' looks pressed while the pointer is on it.
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        ' Cuando se despresiona con el Enter se "despresiona" el boton con el mouse ;-)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' TextBox9, TextBox10, TxtMoneda3 and TxtMoneda4 pass themselves to MoverLinea with True on
    ''' entry and False on exit, so the highlight follows the focus across the line-entry fields.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' Aplicamos el color de Focus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        ' Aplicamos el color de Focus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        ' Aplicamos el color de Focus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        ' Aplicamos el color de Focus
        MoverLinea(sender, True)
    End Sub


    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        ' Quitamos el color de Focus
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        ' Quitamos el color de Focus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        ' Quita el color de Focus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        ' Quita el color de Focus
        MoverLinea(sender, False)
    End Sub


#End Region

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Sets canDecimales from the currency in TextBox11. A currency whose DECIMALES is 0 gets 0
    ''' decimals, and any other value uses Principal.CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalMoneda()

        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox11.Text, Principal.EmpCodigo)

        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If

    End Sub

    ''' <summary>
    ''' A click on the grid loads that row into the entry line only while saving is enabled;
    ''' otherwise the focus goes to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Me.cmdGrabar.Enabled <> True Then
            Me.cmdNuevo.Focus()
        Else
            Try
                ' Seleccionamos una celda clickeada del datagrid para traer a edicion
                Dim my As DataGrid = CType(sender, DataGrid)
                ' The hit test turns the mouse coordinates into a grid row. Linea takes the value
                ' from column 0 of that row.
                Dim hti As DataGrid.HitTestInfo = my.HitTest(e.X, e.Y)

                ' A click outside any row gives row -1, and any exception that follows is
                ' discarded, so the entry line is left as it was.
                Linea = dgDetalle(hti.Row, 0)

                ' Seleccionamos la columna, la fila llega desde arriba por e
                dgDetalle.Select(hti.Row)
                ' Llamamos a la carga de la linea 
                CargarLinea()
                TextBox9.Focus()

            Catch ex As Exception
            Finally
            End Try

        End If

    End Sub

    ''' <summary>
    ''' GroupBox1 and Panel2 are switched together by this method and HabilitarPaneles, so both
    ''' areas are always in the same state.
    ''' </summary>
    Private Sub DehabilitarPaneles()

        GroupBox1.Enabled = False
        Panel2.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()

        GroupBox1.Enabled = True
        Panel2.Enabled = True
    End Sub

    ''' <summary>
    ''' The arrow keys move the focus through the header fields in the order TextBox3, TextBox4,
    ''' TextBox30. Up on TextBox3 keeps the focus there.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()

            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()

            Case Keys.Down
                TextBox30.Focus()
        End Select

    End Sub
End Class
End Namespace
