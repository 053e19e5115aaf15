' Partial form code for a color-mixing order screen that drives the toolbar buttons, moves between
' saved records, searches, prints and edits the order's detail lines. Navigation moves the
' position of dtCodigo in the form's BindingContext. AsignarDataBinds then reads that row's key,
' fetches the full header into dtDescripcion and loads the lines into detVentas and the dgDetalle
' grid. Bindings are added and then removed again with LimpiarDatabinds, so the controls keep a
' plain copy of one row's values. Shared fields Linea, EstadoDetalle, CargarDatos and
' Campo_clave_tablas carry the selected line, the detail-edit state, a reload flag and the search
' result between these methods.
Imports System.Windows.Forms.DataGridCell
Imports MetroFramework
Imports System.Data.SqlClient
Imports Reportes
Imports MetroFramework.Drawing


Namespace Stock
Partial Public Class Tintometriconofake
    Inherits System.Windows.Forms.Form

#Region "Datos Menu Contextual"
    ''' <summary>
    ''' Copies the detail row at the 1-based index Linea from detVentas into the line-editing
    ''' controls, so Linea must be between 1 and the row count. Codes go into the Tag properties and
    ''' descriptions into Text.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox7.Text = detVentas.Rows(Linea - 1).Item("Codigo")
        TextBox8.Text = detVentas.Rows(Linea - 1).Item("Observacion")
        TextBox10.Text = detVentas.Rows(Linea - 1).Item("Base")
        TextBox10.Tag = detVentas.Rows(Linea - 1).Item("CodBase")
        TextBox11.Text = detVentas.Rows(Linea - 1).Item("Medida")
        TextBox11.Tag = detVentas.Rows(Linea - 1).Item("CodMedida")
        TextBox12.Text = detVentas.Rows(Linea - 1).Item("Marca")
        TextBox12.Tag = detVentas.Rows(Linea - 1).Item("CodMarca")
        TxtMoneda3.Text = detVentas.Rows(Linea - 1).Item("Monto")
        TextBox19.Tag = detVentas.Rows(Linea - 1).Item("codproducto")
        TextBox19.Text = detVentas.Rows(Linea - 1).Item("CodigoBarra")
        Label37.Text = detVentas.Rows(Linea - 1).Item("DesProducto")
        ' Cantidad is read as Decimal before it becomes text, so the quantity is shown in the
        ' number's own format before TextoSQL is applied to it.
        Dim Prueba As Decimal = detVentas.Rows(Linea - 1).Item("Cantidad")
        TxtMoneda4.Text = Prueba
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        ' The line total is quantity times unit amount. For example, Cantidad 2.5 and Monto 40
        ' give 100. The text in TxtMoneda3 is converted implicitly for the multiplication.
        TxtMoneda6.Text = CDbl(Prueba) * TxtMoneda3.Text
        TextBox1.Text = TextBox7.Text.Trim
        TextBox3.Text = TextBox8.Text.Trim
        TxtMoneda5.Text = TxtMoneda4.Text
        TxtMoneda1.Text = TxtMoneda3.Text
        ' This recomputes the same product from the copies just made, so TxtMoneda2 ends up equal
        ' to TxtMoneda6.
        TxtMoneda2.Text = CDbl(TxtMoneda1.Text) * CDbl(TxtMoneda5.Text)
        Dim ua, ub As Decimal
        ' Base codes 1 to 7 map to rbBase1 to rbBase7. Any other code leaves the current radio
        ' selection as it was.
        If TextBox10.Tag = 1 Then
            rbBase1.Checked = True
        ElseIf TextBox10.Tag = 2 Then
            rbBase2.Checked = True
        ElseIf TextBox10.Tag = 3 Then
            rbBase3.Checked = True
        ElseIf TextBox10.Tag = 4 Then
            rbBase4.Checked = True
        ElseIf TextBox10.Tag = 5 Then
            rbBase5.Checked = True
        ElseIf TextBox10.Tag = 6 Then
            rbBase6.Checked = True
        ElseIf TextBox10.Tag = 7 Then
            rbBase7.Checked = True
        End If
        ' Only measure codes 2, 3 and 4 have radio buttons. Code 1 or any other value leaves the
        ' previous measure selected.
        If TextBox11.Tag = 2 Then
            rbMedida13.Checked = True
        ElseIf TextBox11.Tag = 3 Then
            rbMedida14.Checked = True
        ElseIf TextBox11.Tag = 4 Then
            rbMedida15.Checked = True
        End If
        ' A value of 2 marks that a stored line is loaded for editing. Delete and every navigation
        ' method set it back to 0.
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Linea = 0 means no line is selected. In that case the confirmation is skipped and only the
    ''' grid refresh at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea = 0 Then
        Else
            Dim Confirmacion As New frmMensaje
            Confirmacion.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            Confirmacion.ShowDialog()
            If Confirmacion.DialogResult = DialogResult.Yes Then
                Dim dsNew As New DataSet
                Dim i As Integer
                ' The index is taken before Linea is cleared, so a second call does nothing until
                ' another line is selected.
                i = Linea - 1
                Linea = 0
                Try
                    detVentas.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                For i = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(i).Item("Lin") = (i + 1)
                Next
                EstadoDetalle = 0
            Else : dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            End If
            ' The editing controls are cleared whether the user confirmed or declined.
            Limpiar_detalle()
            Confirmacion.Dispose()
        End If
        ' With rows left, the grid is rebound and the current cell moves to the last row.
        ' Otherwise table styles and the data source are cleared so the grid shows nothing.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim i As Integer = detVentas.Rows.Count - 1
            Dim b As New DataGridCell(i, 0)
            dgDetalle.CurrentCell = b
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

#End Region
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        HabilitarBotones()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        HabilitarBotones()
    End Sub

    ''' <summary>
    ''' EstadoDetalle is reset here and again inside Siguiente. cmdGrabar is enabled after
    ''' HabilitarBotones, so it stays enabled whatever that method set.
    ''' </summary>
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click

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

    ''' <summary>
    ''' Finds the sale behind TextBox2.Tag and its voucher code. Although its name differs,
    ''' descomprobante holds the CODCOMPROBANTE value. The code then looks up this machine's third
    ''' printer, prints, and starts a new record.
    ''' </summary>
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        Dim codcomprobante, codventa As Integer
        Dim descomprobante As String
        codventa = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "codventa", TextBox2.Tag, EmpCodigo & "  ", "")
        descomprobante = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", codventa, EmpCodigo)
        Dim queryImp3ent As String
        Dim imp3ent As String
        ' The IP has its single quotes doubled before it is placed in the SQL literal. The voucher
        ' code is concatenated as a bare number.
        queryImp3ent = "SELECT impresora3 from detpc where codcomprobante = " & descomprobante & " And IP = '" & Replace(IpMaquina, "'", "''") & "' "
        imp3ent = sentFuncion.ExecuteScalar(queryImp3ent)
        ' Finding no printer only produces a message, and printing goes ahead anyway.
        If imp3ent = "" Then
            MsgBox("No se ha encontrado impresora 3")
        Else
            Mensaje("Impresora " & imp3ent & " encontrada ")
        End If

        ' The ELECTRONICO flag of the voucher type picks the output: 1 prints the electronic
        ' voucher for the sale, and anything else prints the color-mixing report.
        codcomprobante = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", descomprobante, EmpCodigo)
        If codcomprobante = 1 Then
            ImprimirComprobante2(codventa)
        Else : infTintometrico()
        End If
        Nuevo()
    End Sub

    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click

        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    ''' <summary>
    ''' Sets up a blank record in this order: disable buttons, clear fields, today's date, voucher
    ''' type, seller, order number and condition "001". It then shows the sales access dialog, which
    ''' can close the form.
    ''' </summary>
    Public Sub Nuevo()

        DeshabilitarBotones()
        Limpiar()
        Fecha1.Text = Now.ToShortDateString
        Dim coddetpc As Short
        ' Reads the ELECTRONICO flag of the PC row for this branch and IP. The branch code is
        ' built into the column argument so both conditions apply.
        coddetpc = sentFuncion.Validar_Tabla("ELECTRONICO", "PC", "CODSUCURSAL = " & SucCodigo & " AND [IP]", IpMaquina, EmpCodigo, "")
        If coddetpc = 1 Then
            ' For an electronic PC, takes the highest NUMTIPOCOMPRO among sales voucher types that
            ' are marked both set and electronic and are linked to this machine's IP and branch.
            TextBox13.Text = sentFuncion.ExecuteScalar("select RTRIM(MAX(TC.NUMTIPOCOMPRO)) from TIPOCOMPROBANTE TC INNER JOIN DETPC D ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE where ISNULL(TC.CODCOMPROBANTESET,0) = 1
AND ISNULL(TC.VENTAS,0) = 1 AND ISNULL(TC.ELECTRONICO,0) = 1 AND D.IP = '" & Replace(IpMaquina, "'", "''") & "' AND D.CODSUCURSAL=" & SucCodigo & "")
            ' The Validated handler is called directly with Nothing arguments so its lookup runs
            ' without the user leaving the field.
            TextBox13_Validated(Nothing, Nothing)

        Else
            TextBox13.Text = "FAC"
            TextBox13_Validated(Nothing, Nothing)
        End If
        TextBox13.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox13.Text.Trim, EmpCodigo, "")

        Label28.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox13.Tag, EmpCodigo)

        TextBox15.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
        TextBox13_Validated(Nothing, Nothing)


        traer_orden()

        cmdGrabar.Text = "&Grabar"
        TextBox16.Text = "001"
        TextBox16_Validated(Nothing, Nothing)

        ' The dialog reports its outcome through Tag. False closes this form, and anything else
        ' copies the dialog's seller number into TextBox15 and validates it.
        AccesoVentas.ShowDialog()

        If AccesoVentas.Tag = False Then
            Me.Close()
        Else
            TextBox15.Text = AccesoVentas.TextBox1.Text
            TextBox15_Validated(Nothing, Nothing)
        End If
        TextBox4.Focus()
    End Sub
    ''' <summary>
    ''' Opens the generic search over color-mixing records joined to clients, preparers and sales.
    ''' The chosen key comes back in Campo_clave_tablas, and 0 means nothing was chosen.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla_Ultimo("TINTOMETRICO T inner join clientes c on t.codcliente= c.codcliente inner join preparador p on t.codpreparador = p.codpreparador INNER JOIN VENTAS V ON V.CODVENTA = T.CODVENTA  ", "CONVERT(VARCHAR(10),MAX(T.FECHATINTOMETRICO), 103)", "T.CODTINTOMETRICO ", "MAX(T.NROPRESUPUESTO)", "Buscar Tintometrico", "T.CODEMPRESA = ", "  T.CODTINTOMETRICO ", "", "ISNULL(MAX(V.NUMVENTA),'')", "FACTURA", "RTRIM(MAX(C.APELLIDO))", "Cliente", "ISNULL(MAX(C.RUC),'')", "RUC", "ISNULL(MAX(C.NUMCEDULA),'')", "Cédula")

        If Campo_clave_tablas = 0 Then
        Else
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            ' CargarDatos is set before the detail is loaded; CargarDetalle does not read it, so
            ' it is left for other code in the form.
            CargarDatos = True
            CargarDetalle(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' Fetches one record by key and binds every header control to it, so each control takes the
    ''' first row's value. The bindings are removed at the end, so the controls keep those values as
    ''' unbound text.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTintometrico.DsRecorrerDescripcionInmo(parametro_busqueda)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOCOLOR"))
        TextBox1.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODIGOCOLOR"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "MONTO"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Label11.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPREPARADOR"))
        Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPREPARADOR"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "CANTIDAD"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTAL"))
        TextBox22.DataBindings.Add(New Binding("Text", dtDescripcion, "CODVENTA"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALVENTA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENTA"))
        Label38.DataBindings.Add(New Binding("Text", dtDescripcion, "ORDEN"))
        TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
        Label28.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox15.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox15.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label32.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox16.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONDICION"))
        TextBox16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONDICION"))
        Label33.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONDICION"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLISTA"))
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA"))
        Label34.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA"))
        TextBox27.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUTA"))
        TextBox27.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUTA"))
        Label52.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUTA"))
        TextBox28.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORCOBRO"))
        TextBox28.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODFORCOBRO"))
        Label56.DataBindings.Add(New Binding("Text", dtDescripcion, "DESFORCOBRO"))
        GroupBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))


        ' MODALIDADPAGO 0 selects RadioButton1. Any other value selects RadioButton2.
        If GroupBox4.Tag = 0 Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False

        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If

        ' TextBox101 and TextBox103 are not bound in this method, so they show whatever they held
        ' before. Their base codes are compared as text "1" to "7", and measure codes as
        ' zero-padded "002" to "004", unlike the numeric tags used in CargarLinea.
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

        If TextBox103.Text = "002" Then
            rbMedida13.Checked = True
        ElseIf TextBox103.Text = "003" Then
            rbMedida14.Checked = True
        ElseIf TextBox103.Text = "004" Then
            rbMedida15.Checked = True
        End If


        ' Stores in Label38's Tag the voucher code whose type number is "TIN".
        Label38.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "TIN", EmpCodigo, "")
        LimpiarDatabinds()
        HabilitarBotones()
    End Sub


    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Grabar()

    End Sub
    ''' <summary>
    ''' TextBox22 holds the record's CODVENTA. Any non-empty or non-zero value means the record is
    ''' already tied to a sale, so editing is refused.
    ''' </summary>
    Private Sub Modificar()
        If TextBox22.Text <> "" Or Val(TextBox22.Text) <> 0 Then
            Mensaje("No puede modificar. Ya se facturó el tintométrico")
        Else
            TextBox4.ReadOnly = False
            TextBox6.ReadOnly = False
            ' During modification the client and preparer fields open for input while the total
            ' stays read-only.
            TxtMoneda2.ReadOnly = True
            DeshabilitarBotones()
            ' The caption changes to "Grabar Mod."; the ampersand keeps Alt+G as the key shortcut.
            cmdGrabar.Text = "&Grabar Mod."

        End If
    End Sub
    Public Sub Eliminar()
        If MsgBox("¿Está seguro de eliminar este registro?", vbQuestion + vbYesNo, "Eliminar") = vbYes Then
            ' The key comes from TextBox100.Tag, set by AsignarDataBinds. Val turns an empty tag
            ' into 0.
            If SentTintometrico.EliminarTodo(Val(TextBox100.Tag), EmpCodigo) = True Then
                Limpiar()
                ' After a successful delete the form clears itself and VerificarDatos runs with
                ' CargarDatos set. A failed delete leaves the form unchanged apart from the
                ' message.
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Leaves edit mode: TextBox1 becomes editable, the fields and detVentas are emptied, the data
    ''' is rechecked and the client controls are enabled again.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        HabilitarBotones()
        detVentas.Clear()
        VerificarDatos()
        cmdNuevo.Focus()
        HabilitarCliente(True)

    End Sub
    ''' <summary>
    ''' Each navigation method follows the same order: reset the detail state, run VerificarDatos,
    ''' move the dtCodigo position, then rebind. The CurrencyManager keeps the position inside the
    ''' list, so Anterior on the first record stays on it.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        ' Anterior also calls HabilitarBotones itself, so the click handler runs it twice.
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
        HabilitarBotones()
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 selects the last record; with 10 rows the position becomes 9.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Public Sub NuevoPrecio()
        ' Nothing happens while TextBox1 is empty; otherwise the price detail group is cleared and
        ' focused.
        If TextBox1.Text = "" Then

        Else
            GroupBox1.Refresh()
            LimpiarDetPrecio()
            GroupBox1.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Binds TextBox100.Tag to the current dtCodigo row's key. That key drives the header fetch and
    ''' CargarDetalle, and all bindings are removed afterwards.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox100.DataBindings.Add(New Binding("Tag", dtCodigo, "CODTINTOMETRICO"))
        dtDescripcion.Dispose()
        dtDescripcion.Rows.Clear()
        ' Val turns an empty or missing key into 0 before the fetch.
        dtDescripcion = SentTintometrico.DsRecorrerDescripcionInmo(Val(TextBox100.Tag))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Label11.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPREPARADOR"))
        Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPREPARADOR"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENTA"))
        Label38.DataBindings.Add(New Binding("Text", dtDescripcion, "ORDEN"))
        TextBox22.DataBindings.Add(New Binding("Text", dtDescripcion, "CODVENTA"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTAL"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALVENTA"))
        TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTE"))
        Label28.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox15.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox15.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label32.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox16.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONDICION"))
        TextBox16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONDICION"))
        Label33.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONDICION"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLISTA"))
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA"))
        Label34.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA"))
        TextBox27.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUTA"))
        TextBox27.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUTA"))
        Label52.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUTA"))
        TextBox28.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORCOBRO"))
        TextBox28.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODFORCOBRO"))
        Label56.DataBindings.Add(New Binding("Text", dtDescripcion, "DESFORCOBRO"))
        GroupBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))
        ' TextoSQL is applied to the money fields after binding has filled them.
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        If GroupBox4.Tag = 0 Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False

        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If

        ' The detail is loaded while TextBox100 is still bound, before LimpiarDatabinds runs.
        CargarDetalle(TextBox100.Tag)
        LimpiarDatabinds()
    End Sub


    ''' <summary>
    ''' Fetches the record's detail lines, and MakeDataSet_ builds detVentas from them, which
    ''' becomes the grid's source. The grid is refreshed only while visible; with rows the current
    ''' cell goes to the last row, and with none the styles and source are cleared.
    ''' </summary>
    Public Sub CargarDetalle(ByVal cod As Integer)

        dt = Me.SentTintometrico.drDetalleInmo(cod)
        MakeDataSet_(dt)
        If dgDetalle.Visible = True Then
            If dt.Rows.Count <> 0 Then
                MakeDataStyle()

                dgDetalle.DataSource = detVentas
                Dim i As Integer = dt.Rows.Count - 1
                Dim b As New DataGridCell(i, 0)
                dgDetalle.CurrentCell = b
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing

            End If
        End If
    End Sub

End Class
End Namespace
