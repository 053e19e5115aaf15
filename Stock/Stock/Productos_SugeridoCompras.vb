' Builds a suggested-purchase product list filtered by one category code (line, family or rubro),
' a branch and a stock condition. The query runs on a BackgroundWorker and the result is shown in
' a grid where rows can be marked. On accept, the marked rows are left in dtProductofiltrado. Load
' builds both tables, resets the controls, selects "CERO" in the stock combo and starts the first
' query. CargarDatos turns the combo text into condStock, DoWork reads the checkboxes and control
' Tags to build the category condition and branch and replaces dtProducto, and RunWorkerCompleted
' binds the grid to the new table.
Namespace Stock
Partial Public Class Productos_SugeridoCompras

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Source of dtProducto: DoWork assigns whatever dTProductoCompraSugerido returns to it.
    ''' </summary>
    Dim sentProductos As New SentProducto.Producto
    ''' <summary>
    ''' Replaced by a new table on every successful query, so code holding an older reference sees
    ''' stale rows; the MarcarProducto column is what the radio buttons set and cmdAceptar filters
    ''' on.
    ''' </summary>
    Friend dtProducto As DataTable
    ''' <summary>
    ''' Handed out as the form's result: after accept it holds a copy of only the marked rows, and
    ''' after cancel or an empty accept its rows are cleared.
    ''' </summary>
    Friend dtProductofiltrado As DataTable
    ''' <summary>
    ''' Nothing in this form assigns FECHA besides its initializer; whatever it holds when DoWork
    ''' runs goes to the query unchanged.
    ''' </summary>
    Public FECHA As String = ""
    Dim mensajebw As String = ""
    ''' <summary>
    ''' Written by CargarDatos on the UI thread before the worker starts and only read by DoWork, so
    ''' it always reflects the combo at the moment of the search.
    ''' </summary>
    Dim condStock As String = ""
    Dim bwConsultar As New System.ComponentModel.BackgroundWorker
    Dim objFuncion As New Funcion.Funcion
    Private Sub Productos_SugeridoCompras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "Sugerido de Compras"

        ' Both tables get the same schema; dtProductofiltrado must exist here because cancel and
        ' the empty-accept path call Rows.Clear on it.
        MakeTable()
        MakeTable(1)
        limpiar()
        Texto()
        ' Runs after Texto, so the first query uses the combo's index 2 ("CERO") and condStock
        ' becomes "WHERE STOCK = 0 ".
        CargarDatos()
        TextBox1.Focus()

    End Sub
    Private Sub limpiar()


        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        Label2.Text = ""
        TextBox1.Text = ""
        txtCodSucursal.Text = ""
        txtCodSucursal.Tag = ""
        Label5.Text = ""


    End Sub
    Private Sub Texto()

        Try
            cargarbox()
            ' Index 2 is "CERO" only because of the insertion order in cargarbox.
            FlatComboBox1.SelectedIndex = 2
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' The item texts must match the Case strings in CargarDatos exactly, and their order fixes
    ''' what index 2 in Texto selects.
    ''' </summary>
    Private Sub cargarbox()
        FlatComboBox1.Items.Clear()
        FlatComboBox1.Items.Add("TODOS")
        FlatComboBox1.Items.Add("POSITIVO")
        FlatComboBox1.Items.Add("CERO")
    End Sub

    ''' <summary>
    ''' With otro = 0 it builds dtProducto, with any other value dtProductofiltrado; fresh
    ''' DataColumn objects are created on every call because a column can belong to only one table.
    ''' </summary>
    Private Sub MakeTable(Optional otro As Integer = 0)

        If otro = 0 Then
            dtProducto = New DataTable("detProdSugeridoCompras")
            dtProducto.Clear()
        Else
            dtProductofiltrado = New DataTable("detProdSugeridoCompras2")
            dtProductofiltrado.Clear()
        End If
        Dim codProd As New DataColumn("CodProdcuto",
                                    Type.GetType("System.String"))
        Dim codBarra As New DataColumn("CodigoBarra",
                                Type.GetType("System.String"))
        Dim desProd As New DataColumn("DesProducto",
                                Type.GetType("System.String"))
        Dim stockactual As New DataColumn("Stock",
                                Type.GetType("System.Decimal"))
        Dim CantVentaActual As New DataColumn("CantVentaActual",
                        Type.GetType("System.Decimal"))
        Dim CantVentaAnterior As New DataColumn("CantVentaAnterior",
                       Type.GetType("System.Decimal"))
        Dim Cantsugerido As New DataColumn("CantidadSugerido",
                                Type.GetType("System.Decimal"))
        Dim marcarP As New DataColumn("MarcarProducto",
                                    Type.GetType("System.Boolean"))

        If otro = 0 Then
            dtProducto.Columns.Add(codProd)
            dtProducto.Columns.Add(codBarra)
            dtProducto.Columns.Add(desProd)
            dtProducto.Columns.Add(stockactual)
            dtProducto.Columns.Add(CantVentaActual)
            dtProducto.Columns.Add(CantVentaAnterior)
            dtProducto.Columns.Add(Cantsugerido)
            dtProducto.Columns.Add(marcarP)
        Else
            dtProductofiltrado.Columns.Add(codProd)
            dtProductofiltrado.Columns.Add(codBarra)
            dtProductofiltrado.Columns.Add(desProd)
            dtProductofiltrado.Columns.Add(stockactual)
            dtProductofiltrado.Columns.Add(CantVentaActual)
            dtProductofiltrado.Columns.Add(CantVentaAnterior)
            dtProductofiltrado.Columns.Add(Cantsugerido)
            dtProductofiltrado.Columns.Add(marcarP)
        End If

    End Sub
    Private Sub CargarDatos()
        Dim vStock As String = FlatComboBox1.Text
        Select Case vStock
            Case "POSITIVO"
                condStock = "WHERE STOCK > 0 "
            Case "CERO"
                condStock = "WHERE STOCK = 0 "
            Case "TODOS"
                condStock = ""
        End Select

        ' Removing before adding keeps exactly one subscription per event, so repeated searches
        ' don't run DoWork or the completion handler twice; RemoveHandler of a handler not
        ' attached does nothing.
        RemoveHandler bwConsultar.DoWork, AddressOf Consulta_DoWork
        RemoveHandler bwConsultar.RunWorkerCompleted, AddressOf bwConsultar_RunWorkerCompleted
        AddHandler bwConsultar.DoWork, AddressOf Consulta_DoWork
        AddHandler bwConsultar.RunWorkerCompleted, AddressOf bwConsultar_RunWorkerCompleted
        ' RunWorkerAsync throws if the worker is already busy; the buttons are disabled right
        ' after to keep the user from starting a second run.
        bwConsultar.RunWorkerAsync()
        cmdBuscar.Enabled = False
        cmdAceptar.Enabled = False
        lblCarga.Text = "CONSULTANDO DATOS"
        lblCarga.ForeColor = Color.Red
    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        ' A category checkbox is ticked but no code has been resolved into TextBox1.Tag, e.g.
        ' CheckBox1 checked and Tag "" shows the message and no query starts.
        If (CheckBox1.Checked Or CheckBox2.Checked Or CheckBox3.Checked) AndAlso Convert.ToString(TextBox1.Tag).Trim = "" Then
            Principal.Mensaje("Asigne un valor al Filtro", Nothing)
            TextBox1.Focus()
            Exit Sub
        End If
        ' Empties the table currently bound to the grid; the grid shows no rows until
        ' RunWorkerCompleted binds the new table.
        dtProducto.Rows.Clear()
        CargarDatos()
    End Sub

    Private Sub bwConsultar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' On failure dtProducto keeps whatever reference it had, the grid's DataSource is left
        ' untouched and the buttons are re-enabled so the user can retry.
        If e.Error IsNot Nothing Then
            lblCarga.Text = "ERROR EN LA CONSULTA"
            lblCarga.ForeColor = Color.Red
            cmdBuscar.Enabled = True
            cmdAceptar.Enabled = True
            Principal.Mensaje(e.Error.Message, Nothing)
            Exit Sub
        End If
        ' A new DataView is bound after every successful run because DoWork swaps dtProducto for a new table.
        dgProdSugeridoCompras.DataSource = New DataView(dtProducto)
        lblCarga.Text = "CONSULTA FINALIZADA"
        lblCarga.ForeColor = Color.Green
        cmdBuscar.Enabled = True
        cmdAceptar.Enabled = True
    End Sub
    Private Sub Consulta_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim Condi As String = ""
        Dim dato As String = ""

        ' Checked in the order family, line, rubro; the CheckedChanged handlers keep at most one
        ' checked. With CheckBox2 and Tag 15, Condi is " AND P.CODFAMILIA = 15" and dato is
        ' "P.CODFAMILIA".
        If CheckBox2.Checked = True Then
            Condi = " AND P.CODFAMILIA = " & TextBox1.Tag
            dato = "P.CODFAMILIA"
        ElseIf CheckBox1.Checked = True Then
            Condi = " AND P.CODLINEA = " & TextBox1.Tag
            dato = "P.CODLINEA"
        ElseIf CheckBox3.Checked Then
            Condi = " AND P.CODRUBRO = " & TextBox1.Tag
            dato = "P.CODRUBRO"
        Else
            Condi = ""
            dato = ""
        End If

        ' The branch defaults to Principal.SucCodigo; a Tag of "" (after limpiar) or "0" (after
        ' failed validation) keeps the default, while a Tag of 3 sends 3.
        Dim vSucursal As Object = Principal.SucCodigo
        If Convert.ToString(txtCodSucursal.Tag) <> "" AndAlso Convert.ToString(txtCodSucursal.Tag) <> "0" Then
            vSucursal = txtCodSucursal.Tag
        End If
        ' Only the reference is replaced here; the grid stays bound to the previous table until
        ' RunWorkerCompleted creates a new DataView.
        dtProducto = sentProductos.dTProductoCompraSugerido(Label1.Text, FECHA, vSucursal, Condi, dato, condStock)
    End Sub
    ''' <summary>
    ''' Unchecking the other two fires their handlers, which do nothing because they are no longer
    ''' checked; TextBox1.Tag is not cleared, so a code picked under one category stays when another
    ''' is ticked.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked Then
            CheckBox1.Checked = False
            CheckBox3.Checked = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            CheckBox2.Checked = False
            CheckBox3.Checked = False
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked Then
            CheckBox1.Checked = False
            CheckBox2.Checked = False
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Characters not found in Principal.StringCadena become 0 and are swallowed at the end, so
        ' Enter (13) and '*' (42) act only if that string contains them.
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then 'aqui preciona enter
            cmdBuscar.Focus()
        End If

        ' '*' opens the lookup for whichever category is checked, and the pick fills Tag, text and
        ' Label2 without going through Validated.
        If KeyAscii = 42 Then
            If CheckBox1.Checked = True Then
                Call MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea",
                "", "", "", "", "", "", "", "", "", "", "", "")
            ElseIf CheckBox2.Checked Then
                Call MdBuscador.Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Familia",
                    "", "", "", "", "", "", "", "", "", "", "", "")
            ElseIf CheckBox3.Checked Then
                Call MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro",
                   "", "", "", "", "", "", "", "", "", "", "", "")
            Else
                Dim vmsg As String = "Asigne un Filtro"
                Principal.Mensaje(vmsg, Nothing)
                TextBox1.Focus()
            End If

            ' A nonzero key from the lookup is taken as a pick: key to Tag, number to the box,
            ' description to Label2.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Me.Label2.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Keeps the '*' itself out of the text box.
            e.Handled = True
            Exit Sub 'Finaliza la validacion anterior
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged

        If RadioButton1.Checked Then
            ' Marks every row of the current dtProducto; the grid shows it because its DataView
            ' wraps the same table.
            For Each fila As DataRow In dtProducto.Rows
                fila("MarcarProducto") = True
            Next
        End If


    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            For Each fila As DataRow In dtProducto.Rows
                fila("MarcarProducto") = False
            Next
        End If
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        ' Commits a checkbox cell still being edited into the DataRow, otherwise the last click
        ' would be missing from the filter below.
        Me.dgProdSugeridoCompras.EndEdit()
        If Me.dgProdSugeridoCompras.DataSource IsNot Nothing Then Me.BindingContext(Me.dgProdSugeridoCompras.DataSource).EndCurrentEdit()
        ' The filter sets the table's DefaultView, not the separate DataView bound to the grid, so
        ' the grid keeps showing all rows; rows with MarcarProducto null do not match.
        dtProducto.DefaultView.RowFilter = "MarcarProducto = 1"
        If dtProducto.DefaultView.Count > 0 Then
            ' ToTable copies only the rows passing the filter into a new table, replacing the one
            ' built by MakeTable(1).
            dtProductofiltrado = dtProducto.DefaultView.ToTable
            Me.Close()
        Else

            If MsgBox("No seleccion ningun producto de la linea," & vbNewLine & "Desea aun salir ?", MsgBoxStyle.YesNo, "Sugerido Compras") = MsgBoxResult.Yes Then
                ' Detaching the handlers stops a still-running query from invoking this form's
                ' handlers after it closes; the worker itself keeps running.
                If bwConsultar.IsBusy Then
                    RemoveHandler bwConsultar.DoWork, AddressOf Consulta_DoWork
                    RemoveHandler bwConsultar.RunWorkerCompleted, AddressOf bwConsultar_RunWorkerCompleted
                End If
                ' Leaves the result table empty so a reader of dtProductofiltrado sees no
                ' products.
                dtProductofiltrado.Rows.Clear()
                Me.Close()
            Else
                TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        ' Confirming discards any selection: the result table is emptied just as on the
        ' empty-accept path.
        If MsgBox("Si cierra la pantalla no se guardara ningun DATO, " & vbNewLine & "Desea continuar igual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If bwConsultar.IsBusy Then
                RemoveHandler bwConsultar.DoWork, AddressOf Consulta_DoWork
                RemoveHandler bwConsultar.RunWorkerCompleted, AddressOf bwConsultar_RunWorkerCompleted
            End If
            dtProductofiltrado.Rows.Clear()
            Me.Close()
        End If
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
    End Sub

    Private Sub txtCodSucursal_TextChanged(sender As Object, e As EventArgs) Handles txtCodSucursal.TextChanged

    End Sub

    ''' <summary>
    ''' Same key filter as TextBox1: only characters in Principal.StringCadena pass, Enter moves to
    ''' cmdBuscar and '*' opens the branch lookup.
    ''' </summary>
    Private Sub txtCodSucursal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodSucursal.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then 'aqui preciona enter
            cmdBuscar.Focus()
        End If

        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal",
                "", "", "", "", "", "", "", "", "", "", "", "")
            ' A nonzero key means a branch was picked; its code in the Tag overrides
            ' Principal.SucCodigo in DoWork.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.txtCodSucursal.Tag = MdBuscador.Campo_clave_tablas
                Me.txtCodSucursal.Text = MdBuscador.Campo_numero_tablas
                Me.Label5.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
            Exit Sub 'Finaliza la validacion anterior
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves a typed number into the category code with Validar_Tabla; a nonzero result rewrites
    ''' the text and Label2 from the table, zero clears Tag, text and label. Empty text leaves the
    ''' Tag untouched.
    ''' </summary>
    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" Then

            If CheckBox1.Checked = True Then
                TextBox1.Tag = objFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", Me.TextBox1.Text.Trim, Principal.EmpCodigo)

                If TextBox1.Tag <> 0 Then
                    TextBox1.Tag = objFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", Me.TextBox1.Text.Trim, Principal.EmpCodigo)
                    TextBox1.Text = Me.objFuncion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", TextBox1.Tag, Principal.EmpCodigo)
                    Me.Label2.Text = Me.objFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", TextBox1.Tag, Principal.EmpCodigo)
                Else
                    Me.TextBox1.Tag = 0
                    Me.TextBox1.Text = ""
                    Me.Label2.Text = ""

                End If
            ElseIf CheckBox2.Checked = True Then

                TextBox1.Tag = objFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", Me.TextBox1.Text.Trim, Principal.EmpCodigo)

                If TextBox1.Tag <> 0 Then
                    TextBox1.Tag = objFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", Me.TextBox1.Text.Trim, Principal.EmpCodigo)
                    TextBox1.Text = Me.objFuncion.Descripcion_Tabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", Me.TextBox1.Tag, Principal.EmpCodigo)
                    Me.Label2.Text = Me.objFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", TextBox1.Tag, Principal.EmpCodigo)

                Else
                    Me.TextBox1.Tag = 0
                    Me.TextBox1.Text = ""
                    Me.Label2.Text = ""

                End If
            ElseIf CheckBox3.Checked = True Then


                TextBox1.Tag = objFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", Me.TextBox1.Text.Trim, Principal.EmpCodigo)

                If TextBox1.Tag <> 0 Then
                    TextBox1.Tag = objFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", Me.TextBox1.Text.Trim, Principal.EmpCodigo)
                    TextBox1.Text = Me.objFuncion.Descripcion_Tabla("NUMRUBRO", "RUBRO", "CODRUBRO", Me.TextBox1.Tag, Principal.EmpCodigo)
                    Me.Label2.Text = Me.objFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", TextBox1.Tag, Principal.EmpCodigo)

                Else
                    Me.TextBox1.Tag = 0
                    Me.TextBox1.Text = ""
                    Me.Label2.Text = ""

                End If

            Else
                ' With text typed but no category checked there is nothing to validate against, so
                ' the box is reset and the user is asked to pick a filter.
                Me.TextBox1.Tag = 0
                Me.TextBox1.Text = ""
                Me.Label2.Text = ""
                Dim vmsg As String = "Asigne un Filtro"
                Principal.Mensaje(vmsg, Nothing)
                TextBox1.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same resolution for the branch; a failed lookup sets Tag 0, which DoWork treats as "use
    ''' Principal.SucCodigo".
    ''' </summary>
    Private Sub txtCodSucursal_Validated(sender As Object, e As EventArgs) Handles txtCodSucursal.Validated

        If txtCodSucursal.Text.Trim <> "" Then

            txtCodSucursal.Tag = objFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.txtCodSucursal.Text.Trim, Principal.EmpCodigo)

            If txtCodSucursal.Tag <> 0 Then
                txtCodSucursal.Tag = objFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.txtCodSucursal.Text.Trim, Principal.EmpCodigo)
                txtCodSucursal.Text = Me.objFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.txtCodSucursal.Tag, Principal.EmpCodigo)
                Me.Label5.Text = Me.objFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.txtCodSucursal.Tag, Principal.EmpCodigo)
            Else
                Me.txtCodSucursal.Tag = 0
                Me.txtCodSucursal.Text = ""
                Me.Label5.Text = ""
                Dim vmsg As String = "No existe"
                Principal.Mensaje(vmsg, Nothing)

            End If

        End If

    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub
End Class
End Namespace
