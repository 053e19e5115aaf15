' Runs the toolbar of the tintometric record form: searching, paging through records, creating,
' editing, saving, deleting and printing them. The navigation buttons move the position of the
' binding manager for dtCodigo. AsignarDataBinds then reads the current key into TextBox100.Tag,
' reloads the header through SentTintometrico.DsRecorrerDescripcion and rebuilds the detVentas
' grid through CargarDetalle and MakeDataSet_. Controls are filled by briefly binding them to a
' freshly loaded table and then clearing every binding with LimpiarDatabinds, so they keep the
' last pushed values but stay detached. Grabar uses the caption of cmdGrabar as its mode flag:
' "&Grabar", set by Nuevo, inserts; "&Grabar Mod.", set by Modificar, updates.
Imports System.IO
Imports funcion.Funcion
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class Tintometrico
    Inherits System.Windows.Forms.Form

    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim Mensaje As frmMensaje
            Mensaje = New frmMensaje()
            Mensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            Mensaje.ShowDialog()
            If Mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim pos As Integer
                Dim Ds_Nro As New DataSet


                ' Linea counts from 1 and grid rows from 0. Linea is reset before the delete, so a
                ' second call without a new selection skips the deletion block.
                pos = Linea - 1
                Linea = 0
                Try
                    ' Rows built by MakeDataSet_ are in Added state, so Delete removes them at
                    ' once and the renumbering loop only sees the rows that remain. An index
                    ' outside the table throws and is reported instead.
                    Me.detVentas.Rows(pos).Delete()
                Catch ex As Exception
                    Principal.Mensaje("Seleccione una linea!")
                End Try
                ' Keeps Lin a gap-free sequence 1..n in row order after the removal.
                For i As Integer = 0 To Me.detVentas.Rows.Count - 1
                    Me.detVentas.Rows(i).Item("Lin") = i + 1
                Next
                EstadoDetalle = 0
            Else
                ' On No the highlighted row is only unselected and the data stays as it was.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            End If
            Limpiar_detalle()
            Mensaje.Dispose()
        End If

        ' Rebinds the grid and puts the cursor on the last row, column 0. An empty table also
        ' drops the grid's table styles.
        If Me.detVentas.Rows.Count <> 0 Then
            Me.dgDetalle.DataSource = (myDataSet.tables("detVentas"))
            Dim pos As Integer
            pos = Me.detVentas.Rows.Count - 1
            Dim Dgc As New DataGridCell(pos, 0)
            Me.dgDetalle.CurrentCell = Dgc
        Else
            dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    '========================================================================================
    ' Programas De Cabecera
    '========================================================================================
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        HabilitarBotones()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        HabilitarBotones()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        ' Unlike the other paging handlers, this one also resets EstadoDetalle itself and
        ' re-enables cmdGrabar after the buttons are refreshed.
        EstadoDetalle = 0
        Siguiente()
        HabilitarBotones()
        cmdGrabar.Enabled = True
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        HabilitarBotones()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infTintometrico()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    ''' <summary>
    ''' The caption set last is the flag Grabar reads to choose insert mode. traer_orden runs after
    ''' Limpiar, so its result is not wiped.
    ''' </summary>
    Public Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        traer_orden()
        cmdGrabar.Text = "&Grabar"
    End Sub
    ''' <summary>
    ''' Opens a grouped lookup over TINTOMETRICO joined to clients and preparers, keyed by
    ''' T.CODTINTOMETRICO and filtered by company. The chosen key comes back in Campo_clave_tablas.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla_Ultimo("TINTOMETRICO T inner join clientes c on t.codcliente= c.codcliente inner join preparador p on t.codpreparador = p.codpreparador ",
                            "CONVERT(VARCHAR(10),MAX(T.FECHATINTOMETRICO), 103)", "T.CODTINTOMETRICO ",
                            "MAX(T.NROPRESUPUESTO)",
                              "Buscar Tintometrico",
        "T.CODEMPRESA = ", "  T.CODTINTOMETRICO ", "",
        "MAX(P.NUMPREPARADOR)", "Codigo Preparador",
        "RTRIM(MAX(C.APELLIDO))", "Cliente", "ISNULL(MAX(C.RUC),'')", "RUC", "ISNULL(MAX(C.NUMCEDULA),'')", "Cédula")
        ' A key of 0 leaves the form as it was.
        If Campo_clave_tablas <> 0 Then
            ' TextBox100.Tag is the key that Eliminar, Modificar and printing read later.
            ' TextBox1.Text only carries the key into AsignarDataBindsBuscar, whose binding then
            ' replaces that text with CODIGOCOLOR.
            TextBox1.Text = Campo_clave_tablas
            TextBox100.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            Me.CargarDatos = True
            CargarDetalle(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' Loads the header row for the given key, pushes its columns into the controls through
    ''' temporary bindings, and then checks the radio buttons that match the values just shown.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTintometrico.DsRecorrerDescripcion(parametro_busqueda)
        ' Binding to the table's current row writes the column value into the control as soon as
        ' the binding is added. That is why the radio-button checks below can read Text right
        ' after binding.
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOCOLOR"))
        TextBox1.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODIGOCOLOR"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "MONTO"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Label11.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPREPARADOR"))
        Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPREPARADOR"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "CANTIDAD"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTAL"))
        ' The Tag of each of these three boxes gets the stored column and the Text gets the
        ' matching NUM column. Only the Text drives the radio buttons below.
        TextBox101.DataBindings.Add(New Binding("TAG", dtDescripcion, "BASE"))
        TextBox101.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMBASE"))
        TextBox102.DataBindings.Add(New Binding("TAG", dtDescripcion, "MARCA"))
        TextBox102.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMARCA"))
        TextBox103.DataBindings.Add(New Binding("TAG", dtDescripcion, "MEDIDA"))
        TextBox103.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMEDIDA"))

        ' Only the values "1" to "7" check a base button. Any other value, including an empty one,
        ' leaves every base button as it was.
        If TextBox101.Text = "1" Then
            rbBase1.Checked = True
        ElseIf TextBox101.Text = "2" Then
            rbBase2.Checked = True
        ElseIf TextBox101.Text = "3" Then
            rbBase3.Checked = True
        ElseIf TextBox101.Text = "4" Then
            rbBase4.Checked = True
        ElseIf TextBox101.Text = "5" Then
            rbBase5.Checked = True
        ElseIf TextBox101.Text = "6" Then
            rbBase6.Checked = True
        ElseIf TextBox101.Text = "7" Then
            rbBase7.Checked = True
        End If

        ' Only the four listed texts select a marca button; other values leave the marca buttons
        ' untouched.
        If TextBox102.Text = "10" Then
            rbMarca8.Checked = True
        ElseIf TextBox102.Text = "55" Then
            rbMarca9.Checked = True
        ElseIf TextBox102.Text = "40" Then
            rbMarca10.Checked = True
        ElseIf TextBox102.Text = "25" Then
            rbMarca12.Checked = True
        End If


        ' The texts are compared as strings with their leading zeros, so "2" would match nothing.
        If TextBox103.Text = "002" Then
            rbMedida13.Checked = True
        ElseIf TextBox103.Text = "003" Then
            rbMedida14.Checked = True
        ElseIf TextBox103.Text = "004" Then
            rbMedida15.Checked = True
        End If


        ' Clearing detaches the controls, so later edits do not write back into dtDescripcion. It
        ' also lets the next load add bindings again, since binding the same property twice
        ' throws.
        LimpiarDatabinds()
        HabilitarBotones()
    End Sub
    '========================================================================================
    ' Programas Para Guardar O Modificar Datos
    '========================================================================================
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    ''' <summary>
    ''' Opens client and preparer for editing and locks the total. It then sets the caption that
    ''' makes Grabar call SentTintometrico.Modificar instead of Insertar.
    ''' </summary>
    Private Sub Modificar()
        TextBox4.ReadOnly = False
        TextBox6.ReadOnly = False
        TxtMoneda2.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
    End Sub
    '========================================================================================
    ' Programas para eliminar o cancelar
    '========================================================================================
    Public Sub Eliminar()
        If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Eliminar") = MsgBoxResult.Yes Then
            ' The delete uses TextBox100.Tag together with the company code. An empty Tag goes
            ' through Val as 0.
            If Me.SentTintometrico.EliminarTodo(Val(TextBox100.Tag), EmpCodigo) = True Then
                Limpiar()
                ' CargarDatos is set before VerificarDatos, the same order Cancelar and Grabar use
                ' before reloading.
                Me.CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Returns the form to idle: the code box is editable again, the header and detVentas are
    ''' emptied, the client fields are enabled, and focus goes to Nuevo.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.CargarDatos = True
        Limpiar()
        HabilitarBotones()
        detVentas.Clear()
        Limpiar()
        Me.cmdNuevo.Focus()
        HabilitarCliente(True)
    End Sub
    ''' <summary>
    ''' Each paging method resets EstadoDetalle and calls VerificarDatos. It then moves the position
    ''' on dtCodigo's binding manager, and AsignarDataBinds reads the key at the new position.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        ' The binding manager clamps positions to the list range, so Anterior on the first record
        ' stays at 0 and Siguiente on the last stays put.
        Me.BindingContext.Item(dtCodigo).Position -= 1
        AsignarDataBinds()
        Me.HabilitarBotones()
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 is the last record. For example, 10 records give position 9.
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Public Sub NuevoPrecio()
        ' Does nothing while no code is shown in TextBox1.
        If Me.TextBox1.Text = "" Then
            Exit Sub
        End If
        GroupBox1.Refresh()
        LimpiarDetPrecio()
        GroupBox1.Focus()
    End Sub
    ''' <summary>
    ''' Binds TextBox100.Tag to CODTINTOMETRICO of dtCodigo through the form's BindingContext, so it
    ''' takes the record at the position just set. That key then drives the header query, the
    ''' displayed client, preparer and order, and the detail load.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()

        TextBox100.DataBindings.Add(New Binding("Tag", dtCodigo, "CODTINTOMETRICO"))
        dtDescripcion.Dispose()
        dtDescripcion.Rows.Clear()
        ' The header is loaded only after the Tag binding, because the query needs the key that
        ' the binding just pushed.
        dtDescripcion = SentTintometrico.DsRecorrerDescripcion(Val(TextBox100.Tag))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Label11.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPREPARADOR"))
        Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPREPARADOR"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "ORDEN"))
        Dim cod As Integer
        ' The key is copied out before LimpiarDatabinds clears the bindings; the Tag keeps the
        ' value afterwards.
        cod = Me.TextBox100.Tag
        CargarDetalle(CInt(cod))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Fetches the detail rows for the key into dt and copies them into detVentas. The grid is
    ''' styled and its last row selected only while the grid is visible; with no rows its styles and
    ''' source are cleared.
    ''' </summary>
    Sub CargarDetalle(ByVal cod As Integer)
        dt = Me.SentTintometrico.drDetalle(cod)
        MakeDataSet_(dt)
        If dgDetalle.Visible = True Then
            If dt.Rows.Count <> 0 Then
                MakeDataStyle()
                Me.dgDetalle.DataSource = Me.detVentas
                Dim pos As Integer
                pos = dt.Rows.Count - 1
                Dim Dgc As New DataGridCell(pos, 0)
                Me.dgDetalle.CurrentCell = Dgc
            Else
                dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing
            End If
        End If

    End Sub
    ''' <summary>
    ''' Adds detVentas to myDataSet only the first time, because adding the same table twice throws.
    ''' It then refills the table from dt, numbering Lin from 1. Example: 3 source rows give Lin 1,
    ''' 2 and 3.
    ''' </summary>
    Private Sub MakeDataSet_(ByVal dt As DataTable)

        Dim dr As DataRow, i As Integer
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If
        Me.detVentas.Clear()
        For i = 1 To dt.Rows.Count
            dr = detVentas.NewRow
            dr("Lin") = i
            ' The row is added before its other columns are set, so Rows(i - 1) addresses the row
            ' just created.
            detVentas.Rows.Add(dr)
            detVentas.Rows(i - 1)("Codigo") = dt.Rows(i - 1)("Codigo")
            detVentas.Rows(i - 1)("Observacion") = dt.Rows(i - 1)("Observacion")
            detVentas.Rows(i - 1)("Cantidad") = dt.Rows(i - 1)("Cantidad")
            detVentas.Rows(i - 1)("Base") = dt.Rows(i - 1)("Base")
            detVentas.Rows(i - 1)("Medida") = dt.Rows(i - 1)("Medida")
            detVentas.Rows(i - 1)("Marca") = dt.Rows(i - 1)("Marca")
            detVentas.Rows(i - 1)("Monto") = dt.Rows(i - 1)("Monto")
            detVentas.Rows(i - 1)("Gravada") = dt.Rows(i - 1)("Gravada")
            ultimaLinea = 0
        Next i
    End Sub
    ''' <summary>
    ''' Builds the column layout for the grid. The table style's MappingName "detVentas" makes it
    ''' apply only while the grid shows a table of that name, and each column's MappingName must
    ''' match a detVentas column. Widths are in pixels, and the grid is made read-only.
    ''' </summary>
    Friend Shared Sub DGStyle(ByVal dgDetalle As DataGrid)
        Dim tStyleComp As New DataGridTableStyle

        tStyleComp.MappingName = "detVentas"
        tStyleComp.AlternatingBackColor = Color.LightGray
        tStyleComp.AllowSorting = False

        Dim CStyle As New DataGridTextBoxColumn

        CStyle.MappingName = "Lin"
        CStyle.HeaderText = ""
        CStyle.Width = 25
        tStyleComp.GridColumnStyles.Add(CStyle)

        CStyle = New DataGridTextBoxColumn
        CStyle.MappingName = "Codigo"
        CStyle.HeaderText = "Codigo"
        CStyle.Width = 100
        tStyleComp.GridColumnStyles.Add(CStyle)

        CStyle = New DataGridTextBoxColumn
        CStyle.MappingName = "Observacion"
        CStyle.HeaderText = "Observacion"
        CStyle.Width = 220
        tStyleComp.GridColumnStyles.Add(CStyle)
        CStyle = New DataGridTextBoxColumn

        CStyle.MappingName = "Cantidad"
        CStyle.HeaderText = "Cantidad"
        CStyle.Width = 50
        tStyleComp.GridColumnStyles.Add(CStyle)

        CStyle = New DataGridTextBoxColumn
        CStyle.MappingName = "Base"
        CStyle.HeaderText = "Base"
        CStyle.Width = 200
        tStyleComp.GridColumnStyles.Add(CStyle)

        CStyle = New DataGridTextBoxColumn
        CStyle.MappingName = "Medida"
        CStyle.HeaderText = "Medida"
        CStyle.Width = 90
        tStyleComp.GridColumnStyles.Add(CStyle)

        CStyle = New DataGridTextBoxColumn
        CStyle.MappingName = "Marca"
        CStyle.HeaderText = "Marca"
        CStyle.Width = 150
        tStyleComp.GridColumnStyles.Add(CStyle)

        CStyle = New DataGridTextBoxColumn
        CStyle.MappingName = "Monto"
        CStyle.HeaderText = "Monto"
        CStyle.Width = 90
        tStyleComp.GridColumnStyles.Add(CStyle)

        CStyle = New DataGridTextBoxColumn
        CStyle.MappingName = "Gravada"
        CStyle.HeaderText = "Gravada"
        CStyle.Width = 90
        tStyleComp.GridColumnStyles.Add(CStyle)

        tStyleComp.SelectionBackColor = Color.PaleGreen

        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tStyleComp)
        dgDetalle.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Detaches every control this form binds so that new bindings can be added. It also tries to
    ''' delete the file at direccionTemporal, ignoring any error, such as a missing or empty path.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox101.DataBindings.Clear()
        TextBox102.DataBindings.Clear()
        TextBox103.DataBindings.Clear()
        TextBox100.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label11.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        Label14.DataBindings.Clear()
        rbBase1.DataBindings.Clear()
        rbBase2.DataBindings.Clear()
        rbBase3.DataBindings.Clear()
        rbBase4.DataBindings.Clear()
        rbBase5.DataBindings.Clear()
        rbBase6.DataBindings.Clear()
        rbMarca8.DataBindings.Clear()
        rbMarca9.DataBindings.Clear()
        rbMarca10.DataBindings.Clear()
        rbMarca11.DataBindings.Clear()
        rbMarca12.DataBindings.Clear()
        rbMedida13.DataBindings.Clear()
        rbMedida14.DataBindings.Clear()
        rbMedida15.DataBindings.Clear()

        Try
            File.Delete(direccionTemporal)
        Catch ex As Exception

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Looks up the printer for this branch and the comprobante code held in TextBox5.Tag. It
    ''' checks that the printer is known to Windows and prints a boleta for the record in
    ''' TextBox100.Tag only when TextBox3.Tag equals RANGOTICKET.
    ''' </summary>
    Private Sub Imprimir_Ticket(ByVal Direccion As String,
                                ByVal EmpCodigo As Long,
                                ByVal SucCodigo As Long,
                                ByVal EmpDescripcion As String,
                                ByVal codtinto As String,
                                ByVal numcliente As String,
                                ByVal descliente As String,
                                ByVal numpreparador As String,
                                ByVal despreparador As String)

        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA",
                                    "DETPC",
                                    "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE " &
                                    "  /* AND IP*/ ",
                                    Me.TextBox5.Tag,
                                    EmpCodigo)

        Dim pd As New System.Drawing.Printing.PrintDocument
        ' CONSULTAMOS SI LA IMPRESORA ESTA EN WINDOWS
        pd.PrinterSettings.PrinterName = nomImpresora
        ' An unknown printer name blanks nomImpresora, so the check below stops with a second
        ' message and nothing is printed.
        If pd.PrinterSettings.IsValid = False Then
            Principal.Mensaje("La impresora especificada no es válida", WinPopup1)
            nomImpresora = ""
        End If
        pd.Dispose()
        If nomImpresora = "" Then
            Principal.Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        Else
            ' When TextBox3.Tag differs from RANGOTICKET the method ends silently, with no print
            ' and no message.
            If Me.TextBox3.Tag = RANGOTICKET Then
                puerto = puertoTicket
                informe.ImprimirBoletaVenta(nomImpresora,
                                            Direccion,
                                            EmpCodigo,
                                            SucCodigo,
                                            EmpDescripcion, Val(TextBox100.Tag),
                                            numcliente,
                                            descliente)
            End If
        End If


    End Sub
    ''' <summary>
    ''' Saves the form in the mode chosen by the caption of cmdGrabar. An insert sends the header
    ''' keys together with all detVentas rows; an update sends the header fields and amounts for the
    ''' record in TextBox100.Tag.
    ''' </summary>
    Private Sub Grabar()
        Dim Direccion As String
        Dim Sistema As New Funcion.Sistema
        Dim SentInformes As New SentInformes.Informes
        Dim VerInformes As New VerInformes
        Direccion = Sistema.AppPath
        ' These are reset before Verificar_datos_tintometrico and Carga_base_medida_marca run, so
        ' a value left from an earlier save is not reused unless reloaded. The update passes
        ' whatever they hold after those calls.
        base = Nothing
        marca = Nothing
        medida = Nothing
        TextBox5.Tag = 15 ''TINTOMETRICO bd
        Verificar_datos_tintometrico()
        Carga_base_medida_marca()

        If Me.cmdGrabar.Text = "&Grabar" Then
            ' Insertar's return value becomes the shown code. A result of 0 counts as a failed
            ' save and ends here, leaving the form in edit mode.
            TextBox100.Text = Me.SentTintometrico.Insertar(UsuCodigo,
                                                           EmpCodigo,
                                                           SucCodigo,
                                                           IpMaquina,
                                                           Val(TextBox5.Tag),
                                                           Val(TextBox4.Tag),
                                                           Val(TextBox6.Tag),
                                                           Me.detVentas)
            If TextBox100.Text.Trim <> 0 Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            ' CInt rounds the amount texts to whole numbers, with halves going to the even number.
            ' For example, "12.5" becomes 12 and "13.5" becomes 14.
            TextBox100.Text = Me.SentTintometrico.Modificar(UsuCodigo,
                                                            EmpCodigo,
                                                            SucCodigo,
                                                            IpMaquina,
                                                            base,
                                                            marca,
                                                            medida,
                                                            CInt(TxtMoneda5.Text),
                                                            CInt(TxtMoneda1.Text),
                                                            CInt(TxtMoneda2.Text),
                                                             Val(TextBox6.Tag),
                                                             Val(TextBox100.Tag))
            If TextBox100.Text.Trim <> 0 Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        ' After an update the caption switches back to insert mode and the same record stays on
        ' screen. After an insert the list is reloaded and the last record of dtCodigo is shown.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            HabilitarBotones()
        Else
            Me.CargarDatos = True
            Limpiar_cabecera()
            VerificarDatos()
            HabilitarBotones()
            Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub
    ''' <summary>
    ''' Asks first, then sets the same comprobante code as Grabar, because Imprimir_Ticket reads
    ''' TextBox5.Tag to find the printer.
    ''' </summary>
    Private Sub infTintometrico()
        Dim Direccion As String
        Dim Sistema As New Funcion.Sistema
        Dim SentInformes As New SentInformes.Informes
        Dim VerInformes As New VerInformes
        Direccion = Sistema.AppPath
        If MsgBox("¿Desea imprimir ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Tintometrico") = MsgBoxResult.Yes Then
            TextBox5.Tag = 15 ''TINTOMETRICO bd
            Imprimir_Ticket(Direccion,
                            EmpCodigo,
                            SucCodigo,
                            EmpDescripcion,
                            Val(TextBox100.Tag),
                            TextBox4.Text.Trim,
                            Label11.Text,
                            TextBox6.Text.Trim,
                            Label14.Text)
        End If
    End Sub

End Class
End Namespace
