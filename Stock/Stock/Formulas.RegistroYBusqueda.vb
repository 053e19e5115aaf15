' Runs the formula form: it creates, edits, saves, deletes and pages through production formulas,
' each a finished product with a grid of detail lines. The state shared across methods decides
' which path each action takes. CargarDatos asks VerificarDatos to reload the list of formula
' codes into dsRecorrer and dtcodigo. The caption of cmdGrabar tells Grabar whether to insert or
' to modify. Every move through dsRecorrer ends in AsignarDataBinds, which loads the header fields
' and then the detail grid through CargarDetalle. The buscar methods open a lookup dialog whose
' chosen key comes back in Campo_clave_tablas.
Namespace stock
Partial Public Class formulas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parameter a is late bound, so at run time it must expose Location, Width and Height. Each of
    ''' the six lines is sized from it. For a at (100,50), 80 wide and 20 high, the lines go to:
    ''' Linea1 (98,25) 3x45; Linea2 (98,69) 84x3; Linea3 (179,48) 3x22; Linea4 (164,48) 15x3; Linea5
    ''' (162,25) 3x25; Linea6 (98,25) 64x3.
    ''' </summary>
    Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' The lines are brought to the front first so that other controls at those positions do
        ' not hide them.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        'Linea1
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)

        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, (a.Width + 4), 3)

        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)

        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)

        'Linea hacia abajo
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)

        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    'Definimos el tipo de operacion o accion en la página
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        TextBox5.Text = funFecha()
        MakeTable()
        MakeDataStyle()
        myDataSet = New DataSet("detFormula")
        dgDetalle.DataSource = myDataSet.tables("detFormula")
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        ' The new formula code is one more than the highest codformula stored, so a maximum of 41
        ' gives 42. The field is locked so this code is the one that gets saved.
        TextBox4.Text = sentFuncion.Maximo("codformula", "produccionformula") + 1
        TextBox4.ReadOnly = True
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Returns at once when TextBox1 is empty, since no formula is loaded. Only a Yes answer
    ''' switches cmdGrabar to "&amp;Grabar Mod.", which is the caption Grabar checks for the update
    ''' path.
    ''' </summary>
    Private Sub Modificar()
        If TextBox1.Text = "" Then Exit Sub
        ' CheckBox1 is checked and TextBox2 locked whatever the user answers, so the product stays
        ' fixed while a formula is being changed.
        CheckBox1.Checked = True

        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea modificar el Comprobante"
        msg.ShowDialog()

        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
        End If
        msg.Dispose()
        TextBox2.ReadOnly = True
        TextBox5.Focus()

    End Sub
    ''' <summary>
    ''' Checks run in a fixed order: product, then date, then at least one detail row in detFormula.
    ''' The first check that fails shows a message and stops the save.
    ''' </summary>
    Private Sub Grabar()
        Dim TablaConfig As New DataTable
        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Producto")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox5.Text = "" Then
            Mensaje("Ingrese una Fecha")
            TextBox5.Focus()
            Exit Sub
        End If

        If detFormula.Rows.Count = 0 Then
            Mensaje("El comprobante no contiene lineas de Detalle ")
            Exit Sub
        End If

        ' CheckBox1 becomes the 1/0 GeneraCodGen flag that both the insert and the modify calls
        ' receive.
        If CheckBox1.Checked = True Then GeneraCodGen = 1 Else GeneraCodGen = 0
        ' The button caption is the mode flag: "&Grabar" (set by Nuevo) inserts, and any other
        ' caption modifies the formula whose code is in TextBox4.
        If cmdGrabar.Text = "&Grabar" Then
            ' On insert, CodGen keeps whatever value it already holds. The modify path instead
            ' looks it up again from the product's CODIGOORIGINAL before loading TablaConfig.
            TablaConfig = sentFormula.cargarproductos(CodGen, 0, Principal.EmpCodigo)
            If Not sentFormula.Insertar(TextBox2.Tag, TextBox5.Text, Principal.UsuCodigo, Principal.EmpCodigo, detFormula, GeneraCodGen, TablaConfig, TxtMoneda2.Text) Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
            ' Reads back the code the new formula got for this product into numero, because the
            ' code in TextBox4 was only a prediction made by Nuevo.
            numero = sentFuncion.Descripcion_Tabla("CODFORMULA", "PRODUCCIONFORMULA", "CODPRODUCTOTERMINADO", TextBox2.Tag, Principal.EmpCodigo)
            Mensaje("Registro grabado correctamente")
        Else
            CodGen = sentFuncion.Descripcion_Tabla("CODIGOORIGINAL", "PRODUCTOS", "CODPRODUCTO", TextBox2.Tag, Principal.EmpCodigo)
            TablaConfig.Rows.Clear()
            TablaConfig = sentFormula.cargarproductos(CodGen, 0, Principal.EmpCodigo)
            If Not sentFormula.Modificar(TextBox2.Tag, TextBox5.Text, TextBox4.Text, Principal.EmpCodigo, detFormula, GeneraCodGen, TablaConfig, Principal.UsuCodigo, TxtMoneda2.Text) Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            End If
            Mensaje("Registro modificado correctamente")
        End If

        TextBox2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' CargarDatos is raised so the next VerificarDatos reloads the code list. After a modify
        ' that happens on the next navigation; after an insert it happens right away in the Else
        ' branch.
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            limpiar()
            VerificarDatos()
            ' After an insert the form jumps to the last record before the search loop below sets
            ' the final position.
            BindingContext.Item(dsRecorrer, "Table").Position = Me.BindingContext.Item(dsRecorrer, "Table").Count - 1
            AsignarDataBinds(dsRecorrer)
        End If
        Dim kk As Long
        ' Looks for TextBox4's code in dtcodigo and places the binding position on it. For codes
        ' 10, 11, 12 with TextBox4 = "11", kk stops at 2 and the position becomes 1.
        For kk = 1 To dtcodigo.Rows.Count Step 1
            If (dtcodigo.Rows(kk - 1).Item("codformula") = TextBox4.Text) Then
                Exit For
            End If
        Next
        BindingContext.Item(dsRecorrer, "Table").Position = kk - 1
        CargarDatos = False
    End Sub
    ''' <summary>
    ''' Clears the detail table and the fields, then forces the code list to reload so the form
    ''' shows stored data again.
    ''' </summary>
    Private Sub Cancelar()
        detFormula.Clear()
        limpiarDetalle()
        limpiar()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        cmdNuevo.Focus()
    End Sub
    Private Sub Eliminar()
        ' Deletion is refused when the product occurs in ORDENPRODUCCIONDETALLE, which shows as a
        ' nonzero Maximo result. The WHERE filter is passed inside the table argument.
        If sentFuncion.Maximo("CODPRODUCTO", "ORDENPRODUCCIONDETALLE WHERE CODPRODUCTO = " & TextBox2.Tag & "") <> 0 Then
            Mensaje("Esta fórmula no se puede eliminar!")
        Else
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea eliminar el Comprobante?"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentFormula.Eliminar(Val(TextBox4.Text), Principal.EmpCodigo) = True Then
                    Mensaje("Registro eliminado correctamente")
                    limpiar()
                    limpiarDetalle()
                    ' After a delete the detail table and grid style are rebuilt empty, and the
                    ' code list is reloaded with the deleted formula gone.
                    MakeTable()
                    MakeDataStyle()
                    CargarDatos = True
                    VerificarDatos()
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            msg.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Each navigation method resets EstadoDetalle, reloads the code list if CargarDatos asks for
    ''' it, moves the currency manager and then rebinds. The currency manager keeps Position between
    ''' 0 and Count - 1, so Siguiente on the last record or Anterior on the first leaves the record
    ''' unchanged.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext.Item(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext.Item(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext.Item(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext.Item(dsRecorrer, "Table").Position = Me.BindingContext.Item(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' The reload only runs when CargarDatos is set, and the flag is cleared afterwards. dtcodigo
    ''' then points at the new "Table", which Grabar searches by codformula.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dsRecorrer.Clear()
            dsRecorrer = sentFormula.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
            dtcodigo = dsRecorrer.Tables("table")
        End If
    End Sub

    'Relacion de los controles con los datos a mostrar
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        Label2.DataBindings.Clear()

        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.CODFORMULA"))

        dsMoverFormula.Dispose()
        dsMoverFormula.Clear()
        dsMoverFormula = sentFormula.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverFormula, "Table.CODIGOBARRA"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverFormula, "Table.CODPRODUCTOTERMINADO"))
        Label2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverFormula, "Table.DESPRODUCTO"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverFormula, "Table.FECHA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverFormula, "Table.CODFORMULA"))
        ' The bindings are dropped straight after they fill the controls. The controls keep their
        ' shown values, and later edits do not write back into the data sets.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        Label2.DataBindings.Clear()
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Does the same as AsignarDataBinds, but takes the formula code from the caller instead of the
    ''' current position in dsRecorrer. TextBox6 is not touched here.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label2.DataBindings.Clear()

        dsMoverFormula.Dispose()
        dsMoverFormula.Clear()
        dsMoverFormula = sentFormula.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverFormula, "Table.CODIGOBARRA"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverFormula, "Table.CODPRODUCTOTERMINADO"))
        Label2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverFormula, "Table.DESPRODUCTO"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverFormula, "Table.FECHA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverFormula, "Table.CODFORMULA"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label2.DataBindings.Clear()
        ' CargarDetalle reads the formula code from TextBox1, not from parametro_busqueda.
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Rebuilds the detail grid for the formula in TextBox1. Each line is valued at the average
    ''' cost as of today's date (funFecha) rather than at its stored cost.
    ''' </summary>
    Public Sub CargarNuevo()

        myDataSet = New DataSet
        MakeTable()
        limpiarDetalle()
        fec = funFecha()
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        dr = sentFormula.drDetalle(Val(TextBox1.Text), Principal.EmpCodigo)
        Try
            ' The detail entry controls serve as a staging area. Each reader row is written into
            ' them, MakeDataSet is called, and limpiarDetalle clears them before the next row.
            While dr.Read
                TextBox9.Text = dr.Item("codigobarra")
                TextBox10.Text = dr.Item("desproducto")
                TxtMoneda3.TextoSQL(dr.Item("cantidad"))
                TextBox3.Text = dr.Item("nummedida")
                TextBox3.Tag = dr.Item("codmedida")

                TxtMoneda6.Text = sentFuncion.CostoPromedio(Principal.EmpCodigo, fec, dr.Item("CodProducto"), 2)
                TextBox9.DataBindings.Clear()
                TextBox10.DataBindings.Clear()
                TextBox3.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()
                TxtMoneda3.DataBindings.Clear()
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                If detFormula.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detFormula")
                    ' Selects the last detail row: with 3 rows, Ndatos is 2. An empty table clears
                    ' the grid's styles and data source instead.
                    Dim Ndatos As Integer = detFormula.Rows.Count - 1
                    Dim cl As New DataGridCell(Ndatos, 0)
                    dgDetalle.CurrentCell = cl
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        sentFormula.drDetalle(Val(TextBox1.Text), Principal.EmpCodigo).Close()
    End Sub

    ''' <summary>
    ''' Like CargarNuevo, but it takes line, quantity, last cost and weighted cost (COSTOPP) from
    ''' the stored detail instead of working out costs again. It ends with focus on cmdNuevo.
    ''' </summary>
    Public Sub CargarDetalle()

        myDataSet = New DataSet
        MakeTable()
        limpiarDetalle()
        fec = funFecha()
        dr = sentFormula.drDetalle(Val(TextBox1.Text), Principal.EmpCodigo)
        Try
            While dr.Read
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox3.Text = dr.Item("NUMMEDIDA")
                TextBox3.Tag = dr.Item("CODMEDIDA")
                ' Unlike CargarNuevo, the product line (CODLINEA) is loaded too, into TextBox6.
                TextBox6.Text = dr.Item("CODLINEA")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDAD"))
                TxtMoneda6.TextoSQL(dr.Item("ULTIMOCOSTO"))
                TxtMoneda1.TextoSQL(dr.Item("COSTOPP"))
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                If detFormula.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detFormula")
                    Dim Ndatos As Integer = detFormula.Rows.Count - 1
                    Dim cl As New DataGridCell(Ndatos, 0)
                    dgDetalle.CurrentCell = cl
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

        sentFormula.drDetalle(Val(TextBox1.Text), Principal.EmpCodigo).Close()
        cmdNuevo.Focus()
    End Sub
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
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Zoom2_Click(sender As Object, e As EventArgs) Handles Zoom2.Click
        buscar()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Opens the product lookup, then shows the chosen product's CODIGOBARRA in TextBox2 through a
    ''' binding to column NUMCODIGO of the returned set. When the dialog is cancelled the key is 0.
    ''' </summary>
    Public Sub buscarp()
        Dim dsc As New DataSet
        buscar_producto()
        TextBox2.DataBindings.Clear()
        dsc.Dispose()
        dsc.Clear()
        dsc = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsc, "Table.NUMCODIGO"))
    End Sub

    ''' <summary>
    ''' Does the same as buscarp, but fills TextBox9, the barcode field of the detail line being
    ''' entered.
    ''' </summary>
    Public Sub buscar()
        Dim dsc As New DataSet
        buscar_producto()
        TextBox9.DataBindings.Clear()
        dsc.Dispose()
        dsc.Clear()
        dsc = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, Principal.EmpCodigo)
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsc, "Table.NUMCODIGO"))
    End Sub

    ''' <summary>
    ''' Runs the unit-of-measure lookup and binds NUMMEDIDA for the chosen CODMEDIDA into TextBox3.
    ''' </summary>
    Public Sub buscarm()
        Dim dsc As New DataSet
        buscarmedida()
        TextBox3.DataBindings.Clear()
        dsc.Dispose()
        dsc.Clear()
        dsc = sentFuncion.DsRecorrerTabla("NUMMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", Campo_clave_tablas, Principal.EmpCodigo)
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsc, "Table.NUMCODIGO"))
    End Sub
    ''' <summary>
    ''' Sets the shared Principal search fields (key, description, code column, table with alias)
    ''' before the BuscarCodigo dialog opens. The key is reset to 0 first, so a cancelled dialog
    ''' leaves Campo_clave_tablas at 0.
    ''' </summary>
    Public Sub buscar_producto()
        Dim objetoBuscarCodigo As New BuscarCodigo
        Dim obj As New Funcion.Funcion
        Campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "P.DESPRODUCTO"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P"
        objetoBuscarCodigo.Text = "Productos"
        objetoBuscarCodigo.ShowDialog()
        If objetoBuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros = objetoBuscarCodigo.ResultadoBusqueda

            Campo_clave_tablas = res.CodBuscar
        End If
        objetoBuscarCodigo.Dispose()
    End Sub
    ''' <summary>
    ''' Same flow as buscar_producto for UNIDADMEDIDA. Here CODMEDIDA serves both as the key and as
    ''' the code column shown.
    ''' </summary>
    Public Sub buscarmedida()
        Dim objetoBuscarCodigo As New BuscarCodigo
        Dim obj As New Funcion.Funcion
        Campo_clave_tablas = 0
        Principal.CodigoBus = "UM.CODMEDIDA"
        Principal.DescripcionBus = "UM.DESMEDIDA"
        Principal.NumCodigoBus = "UM.CODMEDIDA"
        Principal.NombretablaBus = "UNIDADMEDIDA UM"
        objetoBuscarCodigo.Text = "Unidad Medida"
        objetoBuscarCodigo.ShowDialog()
        If objetoBuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros = objetoBuscarCodigo.ResultadoBusqueda

            Campo_clave_tablas = res.CodBuscar
        End If
        objetoBuscarCodigo.Dispose()
    End Sub


End Class
End Namespace
