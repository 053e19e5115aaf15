' Form that maintains per-day time ranges with an active flag, letting the user browse, insert,
' modify, delete and search them through a SentDormidaHorario object. Navigation moves a
' BindingContext position over dtCodigo, a table of record codes. Each move fetches that record's
' details into dtDescripcion, binds the controls to copy the values in, and then removes the
' bindings, so later edits stay only in the controls until Grabar sends them. CargarDatos marks
' when dtCodigo must be reloaded, and the caption of cmdGrabar tells Grabar and Cancelar whether a
' new record or a modification is in progress. Window state and two colour names are read from
' ElriVo.xml on load and written back on close.
Imports SentDormidaHorario
Imports System.Xml
Imports System.IO

Namespace Stock
Partial Public Class DormidaHorario
    ''' <summary>
    ''' Every insert, modification, deletion and detail lookup on this form goes through this one
    ''' instance.
    ''' </summary>
    Dim SentDormidaHorario As New SentDormidaHorario.SentDormidaHorario
    ''' <summary>
    ''' Starts True so the first VerificarDatos call loads dtCodigo. Grabar, Cancelar and Eliminar
    ''' set it back to True, so the next navigation sees the changed rows.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo holds the record codes that the navigation buttons move through. dtDescripcion is
    ''' replaced on every move with the detail row of the current code. Both are created in Texto,
    ''' which must run before VerificarDatos clears dtCodigo's rows.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    ''' <summary>
    ''' Report order chosen by a right click on cmdReporte: 1 for the numeric order and 0 otherwise.
    ''' It is passed to informe.infCobrador.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Colour names kept as read from ElriVo.xml, so that _Closing can write the same strings back.
    ''' </summary>
    Dim Color1, Color2 As String

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Forces a full repaint on every resize.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. Under configuration/Usuario, only
    ''' "add" nodes whose key is this form's Name, Name &amp; "Color1" or Name &amp; "Color2" are
    ''' used.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked up next to the running assembly, not in the working
        ' directory.
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim loc As String = asm.Location
        Dim currentDirectory As String = loc
        currentDirectory = Path.GetDirectoryName(loc)
        Dim fl As FileInfo = New FileInfo(currentDirectory & "\ElriVo.xml")
        Dim xd As XmlDocument = New XmlDocument()
        xd.Load(fl.FullName)
        Dim node As XmlNode
        For Each node In xd("configuration")("Usuario")
            If node.Name = "add" Then
                ' A value of "1" maximizes the form, and any other value leaves it in the normal
                ' state.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString) & "Color1" Then
                    ' The stored value is treated as a colour name, so it must be a name that
                    ' Color.FromName recognises.
                    Me.TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                    Color1 = node.Attributes.GetNamedItem("value").Value.ToString
                End If
                If node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString) & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                    Color2 = node.Attributes.GetNamedItem("value").Value.ToString
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it only updates "add" nodes that already exist under
    ''' configuration/Usuario. Keys missing from the file are not added, and the whole document is
    ''' saved back over the same file.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim loc As String = asm.Location
        Dim currentDirectory As String = loc
        currentDirectory = Path.GetDirectoryName(loc)
        Dim fl As FileInfo = New FileInfo(currentDirectory & "\ElriVo.xml")
        Dim xd As XmlDocument = New XmlDocument()
        xd.Load(fl.FullName)
        Dim node As XmlNode
        For Each node In xd("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString) & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString) & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xd.Save(fl.FullName)
    End Sub

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Registered on the form's KeyPress in Texto. It compares the character code with
        ' Keys.Escape and closes the form when they match.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Browse state: editing and navigation buttons are on, and Grabar and Cancelar are off.
    ''' TextBox3_Validated reads cmdGrabar.Enabled to tell whether an edit is in progress.
    ''' </summary>
    Private Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Me.cmdReporte.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit state, the exact opposite of HabilitarBotones, so the user can only save or cancel
    ''' until one of those restores the browse state.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.cmdReporte.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads the code list at most once per change. After the load it clears CargarDatos, so
    ''' repeated navigation keeps the same table and position.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentDormidaHorario.DsRecorrerCodigo(EmpCodigo)
            Call AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub Limpiar()
        ' Default range for a new record: the time part of Date.MinValue is midnight, and that of
        ' Date.MaxValue shows as 23:59:59.
        Me.DateTimePicker1.Text = Date.MinValue.ToLongTimeString
        Me.DateTimePicker2.Text = Date.MaxValue.ToLongTimeString
        Me.TextBox3.Text = ""
        ' A Tag of 0 means no day is selected. Grabar's insert sends Val of this Tag as the day
        ' code.
        Me.TextBox3.Tag = 0
        Me.CheckBox1.Text = "Activo"
        Me.CheckBox1.Checked = True
        Me.Label4.Text = ""
    End Sub

    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Me.Label3.Text = "Día"
        Me.Label1.Text = "Hora Inicio"
        Me.Label2.Text = "Hora Fin"

        ' This exact caption is the flag for insert mode, which Grabar, Cancelar and
        ' TextBox3_Validated test by comparing the string.
        Me.cmdGrabar.Text = "&Grabar"

        Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(Me.cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")

        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Order matters: Texto creates the tables and the captions before VerificarDatos loads and
        ' binds the first record.
        Call Limpiar()
        Call AsignarEventos(Me)
        Call Texto()
        Call Configuraciones()
        Call HabilitarBotones()
        Call VerificarDatos()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
    End Sub

    Private Sub Nuevo()
        Call DeshabilitarBotones()
        Call Limpiar()
        Me.TextBox3.Focus()
    End Sub

    Private Sub Modificar()
        ' The day cannot be retyped while modifying, and the caption switch makes Grabar take the
        ' Modificar branch.
        Me.TextBox3.ReadOnly = True
        Call DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
    End Sub

    Private Sub Grabar()
        Dim varActivo As Long
        If Me.CheckBox1.Checked = True Then
            varActivo = 1
        Else
            varActivo = 0
        End If
        ' The check is on the text only. A day typed without a lookup can leave Tag at 0, which is
        ' then sent as the day code.
        If Me.TextBox3.Text = "" Then
            Call Mensaje("Ingrese el Día!!")
            Exit Sub
        End If
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' Times are sent as long time strings of the pickers' values. The insert uses the day
            ' code from TextBox3.Tag, while a modification below uses the record code in
            ' TextBox1.Tag.
            If SentDormidaHorario.Insertar(Val(Me.TextBox3.Tag), UsuCodigo, EmpCodigo, SucCodigo, Me.DateTimePicker1.Value.ToLongTimeString, Me.DateTimePicker2.Value.ToLongTimeString, varActivo) Then
                Call Mensaje("Registro guardado correctamente")
            Else
                Call Mensaje("El registro no se ha guardado")
                ' On failure the form stays in edit state, so the user can correct the fields and
                ' retry or cancel.
                Exit Sub
            End If
        Else
            If SentDormidaHorario.Modificar(Val(Me.TextBox1.Tag), Me.DateTimePicker1.Value.ToLongTimeString, Me.DateTimePicker2.Value.ToLongTimeString, varActivo, UsuCodigo, EmpCodigo, Val(Me.TextBox3.Tag)) Then
                Call Mensaje("Registro Modificado")
            Else
                Call Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        Me.TextBox3.ReadOnly = False
        Call HabilitarBotones()
        Call Me.cmdNuevo.Focus()
        CargarDatos = True
        ' After a modification the form keeps showing the edited values. After an insert it
        ' reloads the codes and jumps to the last row, for example position 4 of 5 rows, where the
        ' new record is expected to be.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            Call AsignarDataBinds()
        End If
    End Sub

    Private Sub Cancelar()
        Me.TextBox3.ReadOnly = False
        Call HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        ' Cancelling a modification keeps the current values on screen. Cancelling a new record
        ' clears the fields and reloads the list.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        ' A Tag of 0 means no record is loaded, so nothing is deleted and no prompt is shown.
        If Val(Me.TextBox1.Tag) <> 0 Then
            If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.Question + vbYesNo, "Eliminar") = vbYes Then
                ' Besides the record code, the day code and the shown times are passed to the
                ' delete call.
                If SentDormidaHorario.Eliminar(CLng(Val(Me.TextBox1.Tag)), CLng(Me.TextBox3.Tag), Me.DateTimePicker1.Value.ToLongTimeString, Me.DateTimePicker2.Value.ToLongTimeString, UsuCodigo, EmpCodigo) Then
                    Call Limpiar()
                    CargarDatos = True
                    Call VerificarDatos()
                    Call Mensaje("Registro Eliminado")
                Else
                    Call Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
        Call Me.cmdNuevo.Focus()
    End Sub

    Private Sub Primero()
        Call VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        Call AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        Call VerificarDatos()
        ' Steps one row back from the current BindingContext position, then rebinds to show that
        ' record.
        BindingContext(dtCodigo).Position -= 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        Call VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        Call VerificarDatos()
        ' Count - 1 is the last row, for example 4 when dtCodigo holds 5 codes.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Buscar()
        ' The lookup fills Campo_clave_tablas with the chosen record code, and 0 means nothing was
        ' chosen. The result is shown without moving the BindingContext position, so the
        ' navigation buttons continue from the row shown before the search.
        Call Buscar_Tabla("DORMIDAHORARIO DH INNER JOIN DIAS D ON D.CODDIA = DH.CODDIA", "D.DESDIA", "DH.CODDORMIDAHORARIO", "D.NUMDIA", "Buscar Horario", "DH.CODEMPRESA = ")
        If Campo_clave_tablas = 0 Then Exit Sub
        Me.TextBox1.Tag = Campo_clave_tablas
        Call AsignarDataBindsBuscar(CLng(Campo_clave_tablas))
    End Sub

    Private Sub LimpiarDatabinds()
        ' Called before and after each binding pass, so that no control stays bound and repeated
        ' calls never add duplicate bindings.
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.Label4.DataBindings.Clear()
        Me.DateTimePicker1.DataBindings.Clear()
        Me.DateTimePicker2.DataBindings.Clear()
        Me.CheckBox1.DataBindings.Clear()
    End Sub

    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        'Asigna los valores del DataBinds a los TextBox

        Me.TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODDORMIDAHORARIO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentDormidaHorario.DsRecorrerDescripcion(CLng(Val(Me.TextBox1.Tag)))

        Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODDIA"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDIA"))
        Me.Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESDIA"))

        Me.DateTimePicker1.DataBindings.Add(New Binding("Text", dtDescripcion, "HORAINICIO"))
        Me.DateTimePicker2.DataBindings.Add(New Binding("Text", dtDescripcion, "HORAFIN"))
        Me.CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ACTIVO"))

        ' Removing the bindings leaves the copied values in the controls but detaches them from
        ' the tables, so edits are never written into dtDescripcion.
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, except that the record code comes from a search instead of the
    ''' current dtCodigo row. TextBox1 is not bound here; Buscar sets its Tag directly.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentDormidaHorario.DsRecorrerDescripcion(parametro)

        Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODDIA"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDIA"))
        Me.Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESDIA"))

        Me.DateTimePicker1.DataBindings.Add(New Binding("Text", dtDescripcion, "HORAINICIO"))
        Me.DateTimePicker2.DataBindings.Add(New Binding("Text", dtDescripcion, "HORAFIN"))
        Me.CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ACTIVO"))

        LimpiarDatabinds()
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not in StringCadena is swallowed. Enter and code 42 are only acted on when
        ' they are also in StringCadena, since both checks sit in the allowed branch.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                Me.cmdGrabar.Focus()
            End If
            ' Opens the day lookup. If a day is picked, its code goes into Tag, its number into
            ' the text and its description into Label4, and the key itself is swallowed.
            If KeyAscii = 42 Then
                Call Buscar_Tabla("DIAS", "DESDIA", "CODDIA", "NUMDIA", "Buscar Dias")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox3.Tag = Campo_clave_tablas
                    Me.TextBox3.Text = funcion.Descripcion_Tabla("NUMDIA", "DIAS", "CODDIA", Campo_clave_tablas, EmpCodigo)
                    Me.Label4.Text = funcion.Descripcion_Tabla("DESDIA", "DIAS", "CODDIA", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The day is first checked through funcion and any message returned is shown. Then a
        ' duplicate count is taken over the whole DORMIDAHORARIO table for that day.
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label4, "CODDIA", "DIAS", "DESDIA", "NUMDIA", EmpCodigo))
        Dim Existe As Long
        Dim Propio As String = ""
        ' In modify mode the record being edited is excluded from the count. For example, editing
        ' record 7 on day 3 counts only other rows with day 3.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then Propio = " AND CODDORMIDAHORARIO <> " & CLng(Val(TextBox1.Tag))
        Existe = funcion.ExecuteScalar("SELECT COUNT(*) AS EXISTE FROM DORMIDAHORARIO WHERE CODDIA = " & CLng(Val(TextBox3.Tag)) & Propio)
        ' The duplicate only clears the day while an edit is in progress, which is when cmdGrabar
        ' is enabled.
        If Me.cmdGrabar.Enabled = True Then
            If Existe > 0 Then
                Call Mensaje("Ya existe una configuración de horario para este día")
                Me.TextBox3.Tag = 0
                Me.TextBox3.Text = ""
                Me.Label4.Text = ""
                Me.TextBox3.Focus()
            End If
        End If
    End Sub

    Private Sub infCobrador()
        ' Builds the report from informe.infCobrador using the order in tipo, and shows it in a
        ' maximized viewer without the group tree.
        Ver = New VerInformes
        reporte = New Reportes.infCobrador
        reporte.SetDataSource(informe.infCobrador(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim orden As String
            orden = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            ' Val of an empty or cancelled input is 0, so anything other than 2 selects order 0.
            Select Case Val(orden)
                Case 2
                    tipo = 1
                Case Else
                    tipo = 0
            End Select
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub cmdNuevo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

    End Sub
End Class
End Namespace
