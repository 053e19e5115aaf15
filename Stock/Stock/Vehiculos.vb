' Windows Forms screen for keeping vehicle records: browsing, adding, modifying, deleting and
' searching them, with a diagonal gradient background. VerificarDatos loads the list of vehicle
' codes into ds when CargarDatos is set. Navigation moves the BindingContext position of ds
' "Table". AsignarDataBinds then reads the bound code from the hidden TextBox4 and fetches that
' vehicle's details into DsMover, copying them into the fields. The caption of cmdGrabar is the
' edit-mode flag: "&Grabar" means insert and "&Grabar Mod." means update, and both Grabar and
' Cancelar branch on it. Window state and gradient colours are read from ElriVo.xml on Load and
' written back on Closing.
Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace Stock
Partial Public Class Vehiculos
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every vehicle query and write on this screen goes through this object: the code list, the
    ''' detail rows, and insert, modify and delete.
    ''' </summary>
    Dim SentVehiculos As New SentVehiculos.Vehiculos 'ESTA SIGUIENDO EL MISMO ESQUEMA DE 3 LADOS
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' When True, the next VerificarDatos call refetches the code list. Grabar, Cancelar and
    ''' Eliminar set it so the list reflects the change. It starts True so the first load fetches.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of vehicle codes. Its "Table" position in BindingContext is the current record, and
    ''' TextBox4 stays bound to it.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Detail rows of the vehicle on display. It is replaced on every AsignarDataBinds or
    ''' AsignarDataBindsBuscar call, and MostrarOtros reads its first row.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names written to ElriVo.xml on closing. They are set after the settings load and
    ''' from the ColorChanged handlers.
    ''' </summary>
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Shared handler for both gradient pickers. Refresh repaints through OnPaintBackground with
    ''' the new colours, and the names are kept for Linea_Closing to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a gradient from TopLeftColor to BottomRightColor instead of
    ''' the plain background. Any exception while building or filling the brush is swallowed, so a
    ''' paint failure, such as a zero-sized client rectangle, leaves the area unpainted instead of
    ''' stopping the form.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush
        ' Draw a gradient on the current background.
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            ' brush is still Nothing when the constructor threw, so only a created brush is
            ' disposed.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so every size change needs a full repaint or
    ''' stale bands remain.
    ''' </summary>
    Private Sub Vehiculo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads window state and gradient colours from ElriVo.xml beside the executing assembly. The
    ''' file and its configuration/Usuario element must exist, or Load throws.
    ''' </summary>
    Sub Configuraciones()
        ' La ubicación del archivo debe obtenerse
        ' del ensamblado en ejecución.
        Dim ArchivoActual As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        ' The settings file is looked up in the same folder as the running assembly, not in the
        ' working directory.
        Dim thisPath As String = ArchivoActual.Location
        Dim myFileInfo As System.IO.FileInfo
        'la carpeta ejecutable
        Dim carpeta As String = thisPath
        carpeta = Path.GetDirectoryName(thisPath)
        myFileInfo = New System.IO.FileInfo(carpeta & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        ' No handling here: a missing or malformed file throws out of Configuraciones and so out
        ' of Vehiculos_Load.
        doc.Load(myFileInfo.FullName)
        Dim node As XmlNode

        ' Only "add" children of configuration/Usuario are read. Each one needs both key and value
        ' attributes, because GetNamedItem returns Nothing for a missing attribute and .Value
        ' would then throw.
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Vehiculo" Then
                    ' Only the exact text "1" means maximized. Any other value, including an empty
                    ' one, opens the window normal.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "VehiculoColor1" Then
                    ' Colours are stored by name, matching what Linea_Closing writes from
                    ' Color.Name, so the value read back is the same colour that was saved.
                    TopLeftColor.Color = Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "VehiculoColor2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next node
        ' Captures the loaded names so that closing writes them back unchanged when no picker was
        ' touched.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Writes the current window state and colour names back into the same entries of ElriVo.xml.
    ''' Keys absent from the file are not added.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Same path resolution as Configuraciones. This handler runs on this form's Closing event
        ' and only rewrites values of keys already present.
        Dim ArchivoActual As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim thisPath As String = ArchivoActual.Location
        Dim myFileInfo As System.IO.FileInfo
        'la carpeta ejecutable
        Dim carpeta As String = thisPath
        carpeta = Path.GetDirectoryName(thisPath)

        myFileInfo = New System.IO.FileInfo(carpeta & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(myFileInfo.FullName)
        Dim node As XmlNode

        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Vehiculo" Then
                    ' Only Maximized saves "1". Normal and Minimized both save "0", so a minimized
                    ' window reopens normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "VehiculoColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "VehiculoColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next node
        ' Overwrites ElriVo.xml in place. A write failure throws from the Closing handler.
        doc.Save(myFileInfo.FullName)
    End Sub
    ''' <summary>
    ''' Restyles controls by exact runtime type name, giving font size and colour per kind. Only the
    ''' direct children of elControl are visited, so controls inside group boxes or panels keep
    ''' their designer styling.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim sfuncion As New Funcion.Funcion
        Dim M1, M2, M3, M4 As Single
        ' Each size is the shared setting plus a quarter point, for example TAMANO1 of 8 gives an
        ' 8.25-point font for text inputs and check boxes.
        M1 = TAMANO1 + 0.25
        M2 = TAMANO2 + 0.25
        M3 = TAMANO3 + 0.25
        M4 = TAMANO4 + 0.25
        For Each mycontrol As Control In elControl.Controls
            ' The comparison is on GetType.Name, so a subclass with a different type name is
            ' skipped. "TxtConta" is matched as a type name in its own right.
            If mycontrol.GetType.Name = "TextBox" Or mycontrol.GetType.Name = "RadioButton" Or mycontrol.GetType.Name = "TxtConta" _
            Or mycontrol.GetType.Name = "ComboBox" Then
                mycontrol.Font = New System.Drawing.Font("Microsoft Sans Serif", M1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The colour is rebuilt from the red, green and blue parts that sfuncion extracts
                ' from CONCOLOR1. The CONCOLOR2, CONCOLOR4 and CONCOLOR3 lines below work the same
                ' way for labels, check boxes and buttons.
                mycontrol.ForeColor = System.Drawing.Color.FromArgb(sfuncion.ColorRed(CONCOLOR1), sfuncion.ColorGreen(CONCOLOR1), sfuncion.ColorBlue(CONCOLOR1))
            End If
            If mycontrol.GetType.Name = "Label" Or mycontrol.GetType.Name = "GroupBox" Then
                mycontrol.Font = New System.Drawing.Font("Microsoft Sans Serif", M2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                mycontrol.ForeColor = System.Drawing.Color.FromArgb(sfuncion.ColorRed(CONCOLOR2), sfuncion.ColorGreen(CONCOLOR2), sfuncion.ColorBlue(CONCOLOR2))
            End If
            If mycontrol.GetType.Name = "CheckBox" Then
                mycontrol.Font = New System.Drawing.Font("Microsoft Sans Serif", M1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                mycontrol.ForeColor = System.Drawing.Color.FromArgb(sfuncion.ColorRed(CONCOLOR4), sfuncion.ColorGreen(CONCOLOR4), sfuncion.ColorBlue(CONCOLOR4))
            End If
            If mycontrol.GetType.Name = "Button" Then
                mycontrol.Font = New System.Drawing.Font("Microsoft Sans Serif", M3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                mycontrol.ForeColor = System.Drawing.Color.FromArgb(sfuncion.ColorRed(CONCOLOR3), sfuncion.ColorGreen(CONCOLOR3), sfuncion.ColorBlue(CONCOLOR3))
            End If
        Next mycontrol
    End Sub
    ''' <summary>
    ''' Browse state: navigation, search, report and the start of an edit are on, while Grabar and
    ''' Cancelar are off. DeshabilitarBotones is its exact inverse.
    ''' </summary>
    Sub HabilitarBotones()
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
    ''' Edit state: only Grabar and Cancelar stay on, so the user must finish or cancel before
    ''' navigating, searching or deleting.
    ''' </summary>
    Sub DeshabilitarBotones()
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
    ''' "0" is the no-message value returned by the validation helpers used in the Validated
    ''' handlers, so those results can be passed here unchecked. Any other text pops up and fades
    ''' out by itself.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Refetches only when CargarDatos is set. A new DataSet gets a fresh binding position of 0, so
    ''' after a reload the first vehicle is shown, and AsignarDataBinds then loads its details.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then
            ds.Clear()
            ds = SentVehiculos.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the form to an empty record. TextBox5 = 0 checks RadioButton3 through
    ''' TextBox5_TextChanged. TextBox3.Tag = 0 means no driver was chosen, which Grabar rejects.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = 0
        TextBox6.Text = ""
        Label4.Text = ""
        TextBox3.Tag = 0
        txtTipo.Text = ""
        txtMarca.Text = ""
        TxtProveedor.Text = ""
        TxtProveedor.Tag = Nothing
        lblProveedor.Text = ""

    End Sub
    ''' <summary>
    ''' Sets captions and tooltips. The "&amp;Grabar" caption set here is the insert-mode value
    ''' Grabar tests. TextBox4, the bound vehicle code, and TextBox5, the ownership flag mirrored by
    ''' the radio buttons, are hidden.
    ''' </summary>
    Sub texto()
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Cod.Chofer"
        Label6.Text = "Chapa N°"

        TextBox4.Visible = False
        TextBox5.Visible = False
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdBuscar, "Busca registros")
    End Sub
    ''' <summary>
    ''' Load order: styling and clearing come first, then captions, which also set the "&amp;Grabar"
    ''' mode flag, then the settings file and the browse buttons. The data is fetched last, because
    ''' CargarDatos starts True, so the first record fills already-prepared controls.
    ''' </summary>
    Private Sub Vehiculos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()  'Configuracion por Archivo
        HabilitarBotones()
        VerificarDatos()   'Va a buscar los datos a la BD
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

        ' Insert mode keeps the "&Grabar" caption, so Grabar takes the Insertar path.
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
    ''' <summary>
    ''' Starts an insert: buttons switch to edit state and the fields are cleared, with TextBox1,
    ''' the vehicle number, left editable.
    ''' </summary>
    Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")

        End Try
    End Sub

    ''' <summary>
    ''' Starts an update of the record on display. TextBox1 is locked so the number cannot change,
    ''' and the caption switch makes Grabar call Modificar and Cancelar reload the record.
    ''' </summary>
    Sub Modificar()
        Try
            TextBox1.ReadOnly = True
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox2.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order, and the first missing value shows a message, focuses its field and
    ''' leaves without saving or changing the mode.
    ''' </summary>
    Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Debe cargar un código")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Debe cargar una descripción")
            TextBox2.Focus()
            Exit Sub
        End If
        ' The Tag, not the Text, holds the driver key set by Buscar_Chofer or by the detail
        ' binding. 0 means none was chosen.
        If TextBox3.Tag = 0 Then
            Mensaje("Debe cargar una Familia a su Linea")
            TextBox3.Focus()
            Exit Sub
        End If
        If txtTipo.Text.Trim = "" Then
            Mensaje("Ingrese el tipo del Vehiculo")
            txtTipo.Focus()
            Exit Sub
        End If
        ' The supplier is required only while RadioButton4 is checked, that is when TextBox5 holds
        ' 1.
        If RadioButton4.Checked = True And TxtProveedor.Text.Trim = "" Then
            Mensaje("Ingrese un Proveedor")
            TxtProveedor.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            ' Type and supplier are sent through Val, so "12a" becomes "12" and non-numeric text
            ' becomes "0". A failed insert clears the form but still falls through to the mode
            ' reset below.
            If SentVehiculos.Insertar(TextBox1.Text, TextBox2.Text, TextBox5.Text, TextBox3.Tag, TextBox6.Text, UsuCodigo, EmpCodigo, "0", CStr(Val(txtTipo.Text)), CStr(Val(TxtProveedor.Tag)), txtMarca.Text) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Limpiar()
            End If
        End If
        If cmdGrabar.Text = "&Grabar Mod." Then
            ' The update is keyed on the hidden code in TextBox4, not on the number in TextBox1.
            If SentVehiculos.Modificar(Val(TextBox4.Text), TextBox2.Text, TextBox5.Text, TextBox3.Tag, TextBox6.Text, UsuCodigo, EmpCodigo, 0, Val(txtTipo.Text), CStr(Val(TxtProveedor.Tag)), txtMarca.Text) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
            End If
        End If
        ' Both paths return to browse mode and mark the code list stale, whether or not the save
        ' worked.
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' After a modify, the edited values stay on screen and only the caption is restored. After
        ' an insert, the list is reloaded and the last row of it is shown.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            ' Moving the position changes TextBox4 through its binding, and AsignarDataBinds then
            ' fetches the details of that row.
            BindingContext(ds, "Table").Position = (BindingContext(ds, "Table").Count - 1)
            AsignarDataBinds(ds)
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. An update is undone by reloading the record by its code in
    ''' TextBox4. An insert is discarded by clearing and reloading the list, which shows the first
    ''' record.
    ''' </summary>
    Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBindsBuscar(CLng(Val(TextBox4.Text)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Sub Eliminar()
        ' A code of 0 or empty means no record is on display, so there is nothing to delete.
        If Val(TextBox4.Text) = 0 Then Exit Sub
        Dim frms As New frmMensaje
        frms.lblMensaje.Text = "Esta seguro de eliminar Vehiculo " & TextBox2.Text & "?"
        ' The confirmation dialog is modal, and only a Yes result deletes. The form is disposed on
        ' every path after it closes.
        frms.ShowDialog()
        If frms.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' After a successful delete, the list is reloaded, so the position falls back to the
            ' first vehicle.
            If SentVehiculos.Eliminar(TextBox4.Text) = True Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        frms.Dispose()
    End Sub

    Sub Primero()
        VerificarDatos()
        ' Each navigation first makes sure the list is loaded, then moves the position, then
        ' reloads the details of the new current code.
        BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    Sub Anterior()
        VerificarDatos()
        ' The binding manager keeps the position within 0 to Count-1, so Anterior on the first
        ' record and Siguiente on the last one leave it unchanged.
        BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub

    Sub Siguiente()
        VerificarDatos()
        BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub

    Sub Ultimo()
        VerificarDatos()
        BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
    ''' <summary>
    ''' Opens the shared lookup over Choferes. The chosen key comes back in the global
    ''' Campo_clave_tablas, with 0 meaning nothing was picked. The driver number and name are then
    ''' read by that key for the current company.
    ''' </summary>
    Sub Buscar_Chofer()
        MdBuscador.Buscar_Tabla("Choferes", "DesChofer", "CodChofer", "NumChofer", _
        "Buscar Chofer", _
        "", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas = 0 Then Exit Sub
        TextBox3.Tag = Campo_clave_tablas
        TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox3.Tag, EmpCodigo)
        Label4.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox3.Tag, EmpCodigo)
    End Sub
    ''' <summary>
    ''' Same lookup pattern for suppliers. The key goes into TxtProveedor.Tag, which Grabar sends as
    ''' the supplier, and the number and name go into the text and label.
    ''' </summary>
    Sub Buscar_proveedor()
        MdBuscador.Buscar_Tabla("PROVEEDOR", "NOMBRE", "CODPROVEEDOR", "NUMPROVEEDOR", _
        "Buscar PROVEEDOR", _
        "", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas = 0 Then Exit Sub
        TxtProveedor.Tag = Campo_clave_tablas
        TxtProveedor.Text = sentFuncion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", TxtProveedor.Tag, EmpCodigo)
        lblProveedor.Text = sentFuncion.Descripcion_Tabla("NOMBRE", "PROVEEDOR", "CODPROVEEDOR", TxtProveedor.Tag, EmpCodigo)
    End Sub
    ''' <summary>
    ''' Loads the chosen vehicle by code and puts that code in TextBox4, so Modificar and Eliminar
    ''' act on it. The position of ds is not moved, so the next navigation step continues from the
    ''' previous list position.
    ''' </summary>
    Sub Buscar()
        MdBuscador.Buscar_Tabla("Vehiculos", "DesVehiculo", "codVehiculo", "Numvehiculo", _
        "Buscar Vehiculo", _
        "", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas = 0 Then Exit Sub
        TextBox4.Text = Campo_clave_tablas
        AsignarDataBindsBuscar(CLng(Campo_clave_tablas))
    End Sub

    ''' <summary>
    ''' TextBox4 is the only control left bound. It follows the current row of ds, and its value
    ''' selects which vehicle's details are fetched.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox4.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        Label4.DataBindings.Clear()
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.codVehiculo"))
        ' The previous detail set is released before being replaced by the new query result.
        DsMover.Dispose()
        DsMover.Clear()
        ' With an empty list, TextBox4 is blank and Val gives 0, so the code 0 is requested.
        DsMover = SentVehiculos.DsRecorrerDescripcion(Val(TextBox4.Text), EmpCodigo)
        ' Adding each binding copies the current detail value into the control. Clearing right
        ' after leaves the values as plain text, so edits are not pushed back into DsMover.
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NumVehiculo"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DesVehiculo"))
        ' The driver key goes into TextBox3.Tag, which Grabar validates and saves, while
        ' TextBox3.Text shows the driver number and Label4 the driver name.
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "table.CodChofer"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.NumChofer"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.Propiedad"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.Chapa"))
        Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.DesChofer"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        Label4.DataBindings.Clear()
        MostrarOtros()

    End Sub
    ''' <summary>
    ''' Same detail load as AsignarDataBinds, but for an explicit code and without touching the
    ''' TextBox4 binding or the position in ds.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        Label4.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = SentVehiculos.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NumVehiculo"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DesVehiculo"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "table.CodChofer"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.NumChofer"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.Propiedad"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.Chapa"))
        Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.DesChofer"))
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        Label4.DataBindings.Clear()
        MostrarOtros()
    End Sub

    ''' <summary>
    ''' The type, brand and supplier of the vehicle shown, which Grabar saves with it.
    ''' </summary>
    Private Sub MostrarOtros()
        ' With no detail row, the type, brand and supplier fields keep whatever they held before.
        If DsMover.Tables.Count = 0 OrElse DsMover.Tables(0).Rows.Count = 0 Then Exit Sub
        Dim fila As DataRow = DsMover.Tables(0).Rows(0)
        txtTipo.Text = fila("CODTIPOVEHICULO").ToString
        txtMarca.Text = fila("MARCA").ToString
        ' The raw column value is stored, and Grabar turns it into a number with Val before
        ' saving.
        TxtProveedor.Tag = fila("CODPROVEEDOR")
        TxtProveedor.Text = fila("NUMPROVEEDOR").ToString.Trim
        lblProveedor.Text = fila("NOMPROVEEDOR").ToString
    End Sub

    ''' <summary>
    ''' Whitelist filter: letters including Spanish accented ones, digits, "/", "&amp;", "#", "@",
    ''' space, Backspace and Enter pass, and every other key is suppressed through Handled. Enter,
    ''' code 13, moves to the next field.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim keystrokes = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " "
        If InStr(keystrokes, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim keystrokes = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " "
        If InStr(keystrokes, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' "*" is also allowed here. It opens the driver lookup and is then swallowed, so it never
        ' reaches the text.
        Dim keystrokes = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"
        If InStr(keystrokes, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtTipo.Focus()
            End If
            If KeyAscii = 42 Then
                KeyAscii = 0
                Buscar_Chofer()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' The Up and Down arrows move between the code, description and driver fields. Up from the
        ' code wraps to the driver field.
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim msg As String
        ' The helper receives the save button and the code and description boxes for the VEHICULOS
        ' table of this company. It returns a message, or "0" when there is nothing to say.
        msg = sentFuncion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODVEHICULO", "VEHICULOS", "NUMVEHICULO", EmpCodigo)
        Mensaje(msg)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim msg As String
        ' Checks the typed driver number against CHOFERES and fills Label4. Its result goes
        ' through Mensaje like the code check.
        msg = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label4, "CODCHOFER", "CHOFERES", "DESCHOFER", "NUMCHOFER", EmpCodigo)
        Mensaje(msg)
    End Sub
    Private Sub Label4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.TextChanged
        ' The driver name label is hidden while it is empty or "0", as after Limpiar.
        If Label4.Text.Trim = "" Or Label4.Text.Trim = "0" Then
            Label4.Visible = False
        Else
            Label4.Visible = True
        End If
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeLinea()
    End Sub

    ''' <summary>
    ''' Like ColorChanged, this repaints and records the TopLeftColor and BottomRightColor names for
    ''' saving on close.
    ''' </summary>
    Private Sub ColorPicker1_ColorChanged(sender As System.Object, e As System.EventArgs) Handles ColorPicker1.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    Private Sub ColorPicker2_ColorChanged(sender As System.Object, e As System.EventArgs) Handles ColorPicker2.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim keystrokes = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " "
        If InStr(keystrokes, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter leaves the plate field for Grabar while editing, or for Nuevo while browsing.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim keystrokes = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " "
        If InStr(keystrokes, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If cmdGrabar.Enabled = True Then
                    cmdGrabar.Focus()
                Else
                    cmdNuevo.Focus()
                End If
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox5_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox5.TextChanged
        ' Only a numeric 1 checks RadioButton4, which makes the supplier required. Empty, 0 or any
        ' other value checks RadioButton3.
        If Val(TextBox5.Text.Trim) = 1 Then
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        Else
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' The write-back runs only when the caption is one of the two mode values. When this is
        ' triggered from TextBox5_TextChanged, it writes the value TextBox5 already holds, which
        ' ends the round trip.
        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&Grabar Mod." Then
            If RadioButton3.Checked = True Then
                ' The Integer is converted to the text "0".
                TextBox5.Text = 0
            Else
                TextBox5.Text = 1
            End If
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&Grabar Mod." Then
            If RadioButton4.Checked = True Then
                TextBox5.Text = 1
            Else
                TextBox5.Text = 0
            End If
        End If
    End Sub

    Private Sub TextBox3_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub GroupBox7_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox7.Enter

    End Sub

    Private Sub TxtProveedor_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtProveedor.TextChanged

    End Sub

    Private Sub TxtProveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProveedor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' "*" is also allowed here. It opens the supplier lookup and is then swallowed.
        Dim keystrokes = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"
        If InStr(keystrokes, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtMarca.Focus()
            End If
            If KeyAscii = 42 Then
                KeyAscii = 0
                Buscar_proveedor()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtTipo_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtTipo.TextChanged

    End Sub

    Private Sub txtMarca_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtMarca.TextChanged

    End Sub

    Private Sub txtMarca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMarca.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim keystrokes = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " "
        If InStr(keystrokes, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtProveedor.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub txtTipo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Letters are accepted, but the type is saved through Val, so "abc" is stored as 0 and
        ' "3x" as 3.
        Dim keystrokes = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " "
        If InStr(keystrokes, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtMarca.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox6_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub txtTipo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTipo.KeyDown

    End Sub

    ''' <summary>
    ''' The list of the vehicles; the name is the one the Linea screen's report has.
    ''' </summary>
    Private Sub InformeLinea()
        ' Builds the vehicle listing through informe.infVehiculo with 1 and the title "Listado de
        ' Vehiculos", and VerListado shows it.
        VerListado(informe.infVehiculo(1, "Listado de Vehiculos"))
    End Sub
End Class
End Namespace
