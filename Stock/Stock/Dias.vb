' A Windows Forms screen for browsing and maintaining the rows of the DIAS table through the
' SentDias object. On load it restores the window state and gradient colours from ElriVo.xml, and
' on closing it writes them back. It loads a list of keys into dtCodigo and moves through it with
' the form's BindingContext. For each position it fetches that key's record into dtDescripcion and
' copies the values into the two text boxes. The Nuevo, Modificar, Grabar, Cancelar and Eliminar
' steps switch between a browse button set and an edit button set, and the caption of cmdGrabar
' records whether a save inserts or modifies.
Imports System.IO
Imports System.Xml
Imports System.Reflection
Namespace Stock
Partial Public Class Dias

#Region " Códig generado por el Diseñador de Windows Forms "
    ''' <summary>
    ''' Data access object behind every insert, modify, delete and fetch on this form.
    ''' </summary>
    Dim SentDias As New SentDias.Dias
    ''' <summary>
    ''' Reload flag. When it is True, the next VerificarDatos fetches the key list again. Every
    ''' successful write and every cancel sets it back to True.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of record keys (CODDIA). Its BindingContext position is the current record for
    ''' navigation.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Holds only the current record's row and is fetched again for each key shown.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infPais: 1 after choosing "2" in the right-click prompt,
    ''' otherwise 0.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Values written to the Name+"Color1" and Name+"Color2" keys when the form closes.
    ''' </summary>
    Dim Color1, Color2 As String
#End Region

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    Private Sub Configuraciones()
        Dim _assembly As Assembly = Assembly.GetExecutingAssembly
        Dim file As String = _assembly.Location
        Dim dir As String = file
        dir = Path.GetDirectoryName(file)
        Dim fi As New FileInfo(dir & "\ElriVo.xml")
        Dim xmlConfig As New XmlDocument

        xmlConfig.Load(fi.FullName)
        Dim xNodo As XmlNode

        ' Settings come from ElriVo.xml beside the executing assembly, under
        ' configuration/Usuario. The keys are the form Name, which gives the window state ("1"
        ' means maximised, anything else normal), then Name plus "Color1" and Name plus "Color2".
        ' Each add entry needs both key and value attributes. A missing file makes Load throw.
        For Each xNodo In xmlConfig("configuration")("Usuario")
            If xNodo.Name = "add" Then
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones but writes instead of reads. Only add entries that already exist are
    ''' updated, and no new keys are created. The whole file is then saved over itself. Any window
    ''' state other than maximised, including minimised, is stored as "0".
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim _assembly As Assembly = Assembly.GetExecutingAssembly
        Dim file As String = _assembly.Location
        Dim dir As String = file
        dir = Path.GetDirectoryName(file)
        Dim fi As New FileInfo(dir & "\ElriVo.xml")
        Dim xmlConfig As New XmlDocument

        xmlConfig.Load(fi.FullName)
        Dim xNodo As XmlNode

        For Each xNodo In xmlConfig("configuration")("Usuario")
            If xNodo.Name = "add" Then
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlConfig.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. The Escape character (27) closes the form, which
    ''' runs _Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: every button except Grabar and Cancelar is enabled. DeshabilitarBotones sets
    ''' the exact opposite state.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdReporte.Enabled = True
    End Sub

    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdReporte.Enabled = False
    End Sub
    ''' <summary>
    ''' Reloads the key list only when CargarDatos is set, then shows the current position. Clearing
    ''' the flag keeps each navigation click from fetching the list again. dtCodigo must already
    ''' exist, because its rows are cleared before it is replaced.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentDias.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub Limpiar()
        ' A Tag of 0 means no record is loaded. Eliminar skips the delete in that case.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub
    ''' <summary>
    ''' Creates the two empty tables that VerificarDatos and AsignarDataBinds clear before replacing
    ''' them, so it must run before the first VerificarDatos. It also sets the "&amp;Grabar"
    ''' caption, which Grabar reads as insert mode.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Código"
        Label2.Text = "Descripción"
        cmdGrabar.Text = "&Grabar"

        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")

        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")

        Tool1.SetToolTip(cmdBuscar, "Busca registros")

        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' The order matters: Texto creates the tables and the caption before VerificarDatos loads the
    ''' keys and shows the first record. Configuraciones throws if ElriVo.xml is missing.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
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
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infPais()
    End Sub
    ''' <summary>
    ''' Limpiar resets Tag to 0, and the caption stays "&amp;Grabar", so the next Grabar inserts.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Locks the code box and changes the caption to "&amp;Grabar Mod.". Grabar and Cancelar read
    ''' that caption as modify mode.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Both boxes must be non-blank. The caption then picks Insertar or Modificar, and Modificar
    ''' uses the Tag as the record key. When a save fails, Exit Sub leaves the form in edit mode so
    ''' the user can retry or cancel.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then
            If SentDias.Insertar(TextBox1.Text, TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            If SentDias.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' In modify mode the key list is not reloaded here, only marked, so the next navigation
        ' fetches it again.
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            ' After an insert the list is reloaded and the last row is shown. For example, with 5
            ' keys the position becomes 4.
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub
    ''' <summary>
    ''' Returns to browse mode. A cancelled modification fetches the record again by its Tag, which
    ''' discards the edits. A cancelled new record clears the boxes and shows the reloaded list's
    ''' current position.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    Private Sub Eliminar()
        ' Runs only when a record is loaded (Tag not 0) and the confirmation dialog returns Yes.
        ' After a successful delete the list is reloaded and the current position is shown.
        If Not Val(TextBox1.Tag) = 0 Then
            Dim confirmacion As New frmMensaje
            confirmacion.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            confirmacion.ShowDialog()
            If confirmacion.DialogResult = DialogResult.Yes Then
                If SentDias.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, Principal.UsuCodigo, Principal.EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' The navigation methods first make sure the key list is loaded, then move the position and
    ''' copy that record into the boxes. The BindingContext's CurrencyManager clamps the position to
    ''' the list range. So Anterior on the first row and Siguiente on the last row stay where they
    ''' are.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Buscar_Tabla opens a search over DIAS, and the selected key comes back in
    ''' Campo_clave_tablas. A value of 0 is treated as no selection and leaves the form as it was.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("DIAS", "DESDIA", "CODDIA", "NUMDIA", "Buscar Día", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    ''' <summary>
    ''' Removes the form's bindings and both text boxes' bindings.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' The Tag binding reads the CODDIA of dtCodigo's current row. For example, a current row with
    ''' CODDIA 7 sets Tag to 7 and fetches record 7. The final LimpiarDatabinds keeps the copied
    ''' values but removes the bindings, so typing in the boxes never writes back to the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODDIA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentDias.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDIA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESDIA"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but takes the key directly and leaves the Tag and list position
    ''' unchanged, so callers must set the Tag themselves.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentDias.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDIA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESDIA"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Any character not found in StringCadena is swallowed. Enter moves focus to TextBox2, but
    ''' only when Chr(13) is in StringCadena.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter as TextBox1. Enter moves focus to the save button.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' With only two fields, both Up and Down move focus to the other box. TextBox2_KeyDown does
    ''' the same in reverse.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' On leaving the code box, funcion.crear_validated_codigo receives the buttons, boxes, table,
    ''' columns and company code, and whatever text it returns is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODDIA", "DIAS", "NUMDIA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Fills the report from informe.infPais using the current tipo. It opens a maximised viewer
    ''' without the group tree and does not wait for it to close.
    ''' </summary>
    Private Sub infPais()
        Ver = New VerInformes
        reporte = New Reportes.infPais
        reporte.SetDataSource(informe.infPais(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' A right click asks for the report order. An answer of "2" sets tipo to 1. Any other answer,
    ''' including an empty one from cancelling, sets it to 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim orden As String = InputBox("Ingrese el orden del reporte" & vbCrLf & _
            "1 Orden Alfabético" & vbCrLf & _
            "2 Orden Numerico")
            If orden = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
End Namespace
