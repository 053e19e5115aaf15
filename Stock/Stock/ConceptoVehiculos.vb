' Windows Forms screen for keeping, per company (EmpCodigo), a list of records that each have a
' code and a description. Users can browse, add, change, delete and search them. The list of keys
' comes from SentConceptoVehiculo into dtCodigo, and the navigation buttons move the
' BindingContext position over that table. AsignarDataBinds then fetches the current key's detail
' into dtDescripcion and copies it into the two text boxes. CargarDatos marks the key list as
' stale so that VerificarDatos reloads it lazily, and the caption of cmdGrabar doubles as the
' insert-or-modify mode flag. Window state and two gradient colours are read from ElriVo.xml on
' load and written back on close.
Imports System.ComponentModel
Imports System.Xml
Imports System.IO

Namespace Stock
Partial Public Class ConceptoVehiculos
    Dim SentConceptoVehiculo As New SentConceptoVehiculo.ConceptoVehiculo()
    ''' <summary>
    ''' True means dtCodigo must be reloaded before the next navigation; save, cancel and delete set
    ''' it, and VerificarDatos clears it after reloading.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Keys of the company's records in the order the query returns them; the first, previous, next
    ''' and last buttons move over its rows.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail row for a single key, replaced on every AsignarDataBinds or AsignarDataBindsBuscar
    ''' call.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report order picked through the right-click prompt: 1 when the user types "2", otherwise 0.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Colour names read from the config file and written back unchanged on close unless something
    ''' else reassigns them.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Opens ElriVo.xml from the folder of the running assembly and scans the "add" entries under
    ''' configuration/Usuario whose key matches the form's Name. For a form named F, key F with
    ''' value "1" maximizes the window and any other value restores it. Keys FColor1 and FColor2 set
    ''' the gradient colours by name through Color.FromName. XmlDocument.Load throws if the file is
    ''' absent, and a missing Usuario element leaves Item returning Nothing for the loop.
    ''' </summary>
    Private Sub Configuraciones()
        Dim dll As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim dllFile As String = dll.Location
        Dim m_Archivo As String
        m_Archivo = dllFile
        m_Archivo = System.IO.Path.GetDirectoryName(dllFile)
        Dim m_file As New System.IO.FileInfo(m_Archivo + "\ElriVo.xml")
        Dim m_Doc As New XmlDocument()
        m_Doc.Load(m_file.FullName)
        Dim m_NodeList As XmlNode
        For Each m_NodeList In m_Doc.Item("configuration").Item("Usuario")
            If m_NodeList.Name = "add" Then
                If m_NodeList.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If m_NodeList.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If m_NodeList.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Color1 = m_NodeList.Attributes.GetNamedItem("value").Value.ToString
                    TopLeftColor.Color = Color.FromName(Color1)
                End If
                If m_NodeList.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Color2 = m_NodeList.Attributes.GetNamedItem("value").Value.ToString
                    BottomRightColor.Color = Color.FromName(Color2)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it updates the same three entries from the current window state and
    ''' colour fields, then saves the file. Only entries that already exist are updated; no new
    ''' "add" nodes are created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim dll As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim dllFile As String = dll.Location
        Dim m_Archivo As String
        m_Archivo = dllFile
        m_Archivo = System.IO.Path.GetDirectoryName(dllFile)
        Dim m_file As New System.IO.FileInfo(m_Archivo + "\ElriVo.xml")
        Dim m_Doc As New XmlDocument()
        m_Doc.Load(m_file.FullName)
        Dim m_NodeList As XmlNode
        For Each m_NodeList In m_Doc.Item("configuration").Item("Usuario")
            If m_NodeList.Name = "add" Then
                If m_NodeList.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        m_NodeList.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        m_NodeList.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If m_NodeList.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    m_NodeList.Attributes.GetNamedItem("value").Value = Color1
                End If
                If m_NodeList.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    m_NodeList.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        m_Doc.Save(m_file.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character code 27 (Escape) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim CapaSetAscII As Short = Asc(e.KeyChar)

        If CapaSetAscII = 27 Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: every command except Grabar and Cancelar is available.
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

    ''' <summary>
    ''' Edit mode: only Grabar and Cancelar stay enabled, so navigation, search and delete cannot
    ''' move or remove the record while it is being typed.
    ''' </summary>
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
    ''' Reloads only when flagged. Assigning a new table to dtCodigo makes BindingContext hand out a
    ''' fresh manager, so the position restarts at row 0, and the following AsignarDataBinds shows
    ''' that first row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentConceptoVehiculo.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' A Tag of 0 means no record is loaded; Eliminar checks this before doing anything.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' Creates the two empty tables that VerificarDatos and AsignarDataBinds clear on their first
    ''' call, so it must run before VerificarDatos.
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
    ''' Order matters: Texto must create the tables before VerificarDatos loads them, and
    ''' HabilitarBotones puts the form in browse mode first.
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
    End Sub

    ''' <summary>
    ''' Insert mode keeps the "&amp;Grabar" caption, which is what Grabar reads as "insert".
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The code box is locked and the caption changes to "&amp;Grabar Mod.", which Grabar and
    ''' Cancelar read as "modify". TextBox1.Tag still holds the key of the displayed record.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."

        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Checks for a non-blank code first, then a non-blank description, and picks insert or modify
    ''' from the cmdGrabar caption. A failed write exits early, leaving edit mode active so the user
    ''' can retry. On success the form returns to browse mode and marks the list stale.
    ''' </summary>
    Private Sub Grabar()
        Dim msgError As String
        If TextBox1.Text.Trim = "" Then
            msgError = "Ingrese un código"
            Mensaje(msgError)
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            msgError = "Ingrese una Descripción"
            Mensaje(msgError)
            TextBox2.Focus()
        Else
            If cmdGrabar.Text = "&Grabar" Then
                If SentConceptoVehiculo.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    msgError = "Registro guardado correctamente"
                    Mensaje(msgError)
                Else
                    msgError = "El registro no se ha guardado"
                    Mensaje(msgError)
                    Exit Sub
                End If
            Else
                ' Val turns the key held in Tag into a number, giving 0 when no record was loaded.
                If SentConceptoVehiculo.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    msgError = "Registro Modificado"
                    Mensaje(msgError)
                Else
                    msgError = "Registro No se Modifico"
                    Mensaje(msgError)
                    Exit Sub
                End If
            End If
            TextBox1.ReadOnly = False

            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            ' After a modify only the caption is reset and the edited values stay on screen; the
            ' list reloads at the next navigation. After an insert the list is reloaded at once.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                ' Jumps to the last row of the reloaded list; with 5 rows the position becomes 4.
                BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same exit path as a successful Grabar, without writing. A cancelled insert clears the boxes
    ''' and reloads; a cancelled modify keeps whatever was typed on screen until the next
    ''' navigation.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False

        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Acts only when a record is loaded (Tag not 0) and the confirmation dialog returns Yes. A
    ''' successful delete clears the boxes and reloads, which shows the first row again. Focus
    ''' returns to cmdNuevo in every case.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim VerMensaje As New frmMensaje
            VerMensaje.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            VerMensaje.ShowDialog()
            If VerMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim msgError As String
                If SentConceptoVehiculo.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    msgError = "Registro Eliminado"
                    Mensaje(msgError)
                Else
                    msgError = "Registro no fue Eliminado"
                    Mensaje(msgError)
                End If
            End If
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each move calls VerificarDatos first, so a stale list is reloaded before the position
    ''' changes.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        ' The binding manager clamps Position to the range 0 to Count-1, so pressing previous on
        ' the first row stays there.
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
    ''' Buscar_Tabla leaves the chosen key in Campo_clave_tablas, where 0 means nothing was chosen.
    ''' The key goes into Tag so that Modificar and Eliminar act on the found record, but the
    ''' position in dtCodigo does not move.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("VEHICULOCAJA", "DESVEHICULOCAJA", "CODVEHICULOCAJA", "NUMVEHICULOCAJA", "Buscar Concepto Vehiculo", "", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub


    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Binds Tag to the key column of dtCodigo's current row and reads it back through Val to fetch
    ''' that key's detail. It then binds both text boxes to the detail and clears every binding.
    ''' This depends on each binding pushing its value into the control as soon as it is added, and
    ''' it leaves the boxes holding a copy, so typing never writes back into the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODVEHICULOCAJA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentConceptoVehiculo.DsRecorrerDescripcion(Val(TextBox1.Tag))

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVEHICULOCAJA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVEHICULOCAJA"))
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Same copy-then-unbind approach as AsignarDataBinds, but the key comes from the search
    ''' instead of the current row of dtCodigo.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentConceptoVehiculo.DsRecorrerDescripcion(parametro)

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVEHICULOCAJA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVEHICULOCAJA"))
        LimpiarDatabinds()
    End Sub

    '<- Eventos del teclado ->
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim CapaSetAscII As Short

        CapaSetAscII = Asc(e.KeyChar)

        ' Any character missing from StringCadena is swallowed. Enter only moves focus to TextBox2
        ' if Chr(13) is itself in StringCadena.
        If InStr(StringCadena, Chr(CapaSetAscII)) = 0 Then
            CapaSetAscII = 0
        Else
            If CapaSetAscII = 13 Then
                TextBox2.Focus()
            End If
        End If
        If CapaSetAscII = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim CapaSetAscII As Short

        CapaSetAscII = Asc(e.KeyChar)

        ' Same filter as TextBox1; Enter here moves focus to the save button.
        If InStr(StringCadena, Chr(CapaSetAscII)) = 0 Then
            CapaSetAscII = 0
        Else
            If CapaSetAscII = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If CapaSetAscII = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' With only two fields, both Up and Down jump to the other box, and Handled stops the
        ' arrow from reaching the text box itself.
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

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim msgError As String
        ' The check on the typed code is delegated to funcion.crear_validated_codigo, and whatever
        ' text it returns is shown through Mensaje.
        msgError = funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODVEHICULOCAJA", "VEHICULOCAJA", "NUMVEHICULOCAJA", EmpCodigo)
        Mensaje(msgError)
    End Sub

    Private Sub infPais()
        ver = New VerInformes
        reporte = New Reportes.infPais
        ' The report's data comes from informe.infPais filtered by the order held in tipo, and the
        ' viewer opens maximized without the group tree.
        reporte.SetDataSource(informe.infPais(tipo))
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only the right button opens the prompt; other buttons leave tipo unchanged.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim input As String = InputBox("Ingrese el orden del reporte" & ControlChars.CrLf & _
            "1 Orden Alfabético" & ControlChars.CrLf & _
            "2 Orden Numerico")
            ' CType(2, String) is "2". Typing 2 sets tipo to 1, while 1, an empty reply from
            ' Cancel, or any other text sets it to 0.
            If input = CType(2, String) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub


End Class
End Namespace
