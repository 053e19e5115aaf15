' A Windows Forms editor for the current company's transport-type records. It browses them one at
' a time, searches, inserts, modifies and deletes them through sentTipoTransp and the Funcion
' helpers. ds holds only the code list, which is bound to TextBox1 through the form's
' BindingContext. After each move, TextBox2 and TextBox3 are rebound to DsMover, a fresh lookup
' for the code now shown. CargarDatos tells VerificarDatos whether to reload ds, and the caption
' of cmdGrabar tells Grabar whether it is inserting or modifying. Window state and gradient colors
' are read from ElriVo.xml on load and written back on closing.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration
Imports SentTipoTransporte.TipoTransporte
Imports System.Drawing.Color
imports System.Drawing
Imports system.Reflection
Imports System.Xml

Namespace Stock
Partial Public Class TipoTransporte

    Dim max As New Funcion.Funcion
    Dim fecha As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentTipoTransp As New Global.SentTipoTransporte.TipoTransporte
    ''' <summary>
    ''' Limpiar sets this to 1 and Nuevo sets it to 0.
    ''' </summary>
    Dim estado As Integer = 0
    Dim conectar As New Funcion.Funcion
    Dim cnn As New SqlConnection
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' While True, the next VerificarDatos reloads ds. It starts True so that Load fills the list
    ''' once, and cancelar, Grabar and Eliminar set it back to True after they change data.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' ds drives navigation, with one CODTRANSPORTE per row of "Table". DsMover holds the detail
    ''' fetched for the code currently shown in TextBox1.
    ''' </summary>
    Dim ds, DsMover As New DataSet
    ''' <summary>
    ''' color1 and color2 are set only in ColorChanged, and the Closing handler writes them to
    ''' ElriVo.xml.
    ''' </summary>
    Private color1 As String
    Private color2 As String

    ''' <summary>
    ''' AsignarEventos walks only direct children, so GroupBox1 needs its own pass to style and hook
    ''' the controls inside it. VerificarDatos runs last so that the first record is shown after the
    ''' fields are cleared and the settings are applied.
    ''' </summary>
    Private Sub TipoTransporte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        AsignarEventos(GroupBox1)


        texto()
        Limpiar()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Salir is attached to every styled control's KeyPress event. Key code 27 (Esc) closes the
    ''' form, which raises the Closing handler that saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscci As Short = CShort(Asc(e.KeyChar))

        If KeyAscci = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The string "0" means there is nothing to show. TextBox2_Validated passes the helper's result
    ''' straight in, so a "0" result stays silent. Any other text appears in an auto-showing,
    ''' auto-hiding popup titled with the form caption.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = Me.Text
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Refresh repaints the gradient with the new colors. Color.Name gives a known color name, or a
    ''' hex ARGB string for custom colors, and that text is what gets saved on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' LinearGradientBrush throws on a zero-size rectangle, such as a minimized window, so
    ''' exceptions are swallowed and painting is skipped. The brush is disposed in the Finally
    ''' block.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBrush As Brush = Nothing
        Try
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, ClientRectangle)
        Catch ex As Exception
        Finally
            If Not myBrush Is Nothing Then
                myBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Browse mode: Grabar and Cancelar are off, and every other button is on.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

    End Sub
    ''' <summary>
    ''' Edit mode is the inverse of browse mode, so navigation, search and delete cannot move the
    ''' binding while an edit is pending.
    ''' </summary>
    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub
    Sub texto()
        Label1.Text = "Código:"
        Label2.Text = "Descripcion"

        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        GroupBox1.Text = "Datos"
    End Sub
    ''' <summary>
    ''' TextBox1 holds the internal key and is kept hidden, because it exists only to carry the
    ''' binding to ds.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox1.Visible = False
        estado = 1
    End Sub
    ''' <summary>
    ''' Controls are matched by their exact runtime type name, so a subclass keeps its own font
    ''' unless its name is listed, as TxtConta is. Each size from Principal gets 0.25 added: a
    ''' TAMANO1 of 8 gives 8.25 points. Inputs get TAMANO1 with CONCOLOR1, labels and group boxes
    ''' get TAMANO2 with CONCOLOR2, check boxes get TAMANO1 with CONCOLOR4, and buttons get TAMANO3
    ''' with CONCOLOR3. Each color is split into red, green and blue by the objFuncion helpers.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim objFuncion As New Funcion.Funcion
        Dim TAMANO1 As Single = CDbl(Principal.TAMANO1) + 0.25
        Dim TAMANO2 As Single = CDbl(Principal.TAMANO2) + 0.25
        Dim TAMANO3 As Single = CDbl(Principal.TAMANO3) + 0.25
        Dim TAMANO4 As Single = CDbl(Principal.TAMANO4) + 0.25

        For Each c As Control In elControl.Controls


            AddHandler c.KeyPress, AddressOf Salir
            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" _
                Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Or c.GetType.Name = "CheckedListBox" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(objFuncion.ColorRed(Principal.CONCOLOR1), objFuncion.ColorGreen(Principal.CONCOLOR1), objFuncion.ColorBlue(Principal.CONCOLOR1))

            End If
            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANO2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(objFuncion.ColorRed(Principal.CONCOLOR2), objFuncion.ColorGreen(Principal.CONCOLOR2), objFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            If c.GetType.Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(objFuncion.ColorRed(Principal.CONCOLOR4), objFuncion.ColorGreen(Principal.CONCOLOR4), objFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANO3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(objFuncion.ColorRed(Principal.CONCOLOR3), objFuncion.ColorGreen(Principal.CONCOLOR3), objFuncion.ColorBlue(Principal.CONCOLOR3))

            End If
        Next
    End Sub
    ''' <summary>
    ''' A reload replaces ds with a new DataSet, so its binding position starts again at the first
    ''' row. AsignarDataBinds then shows that row.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = sentTipoTransp.DsRecorrerCodigo(Principal.EmpCodigo)

            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Binding TextBox1 to "Table.CODTRANSPORTE" makes its Text show the code at the current
    ''' position in ds straight away. Val of that text then selects the detail to load. On an empty
    ''' list Val returns 0, and 0 is what gets looked up.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()


        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODTRANSPORTE"))
        ' TextBox2 and TextBox3 were unbound above, so the old DsMover can be dropped before the
        ' new lookup replaces it.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentTipoTransp.DsRecorrerDescripcion(Val(TextBox1.Text), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTRANSPORTE"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTRANSPORTE"))

        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
    End Sub
    ''' <summary>
    ''' The binding manager clamps Position to the valid range, so Siguiente on the last row stays
    ''' on that row. Rebinding afterwards refreshes the detail for whatever code is current.
    ''' </summary>
    Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)

    End Sub
    ''' <summary>
    ''' Anterior on the first row stays at position 0 for the same reason.
    ''' </summary>
    Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)

    End Sub
    Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)

    End Sub
    Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    ''' <summary>
    ''' Opens the search dialog over TIPOTRANSPORTE, and the chosen code comes back in
    ''' Campo_clave_tablas. A value of 0 means nothing was chosen.
    ''' </summary>
    Sub buscar()

        MdBuscador.Buscar_Tabla("TIPOTRANSPORTE", "DESTRANSPORTE", "CODTRANSPORTE", "NUMTRANSPORTE", "Buscar Tipo de Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas = 0 Then
            Exit Sub
        End If

        ' The position in ds is not moved here, so the next navigation continues from the row
        ' shown before the search.
        Me.TextBox1.Text = Campo_clave_tablas

        AsignarDataBindsBuscar(Campo_clave_tablas)

    End Sub
    ''' <summary>
    ''' Only the detail boxes are rebound, and TextBox1 keeps its binding to ds.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentTipoTransp.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTRANSPORTE"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTRANSPORTE"))

        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
    End Sub
    ''' <summary>
    ''' Restores the insert caption, makes the code editable again, returns to browse mode and
    ''' reloads the list from its first row.
    ''' </summary>
    Sub cancelar()
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        End If
        TextBox2.ReadOnly = False
        Limpiar()
        Me.cmdNuevo.Focus()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' The caption "&amp;Grabar Mod." is the flag that Grabar and cancelar read to tell a
    ''' modification from an insert.
    ''' </summary>
    Sub Modificar()

        Try
            ' The code cannot change while editing; a successful save or cancelar sets it back to
            ' editable.
            TextBox2.ReadOnly = True
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        Catch
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' The record is deleted by the key in TextBox1, and only after frmMensaje returns Yes. On
    ''' success the list is reloaded and shows its first row again.
    ''' </summary>
    Sub Eliminar()

        Dim ventana As New frmMensaje

        ventana.lblMensaje.Text = "Esta seguro de eliminar?"

        ventana.ShowDialog()
        If ventana.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            If sentTipoTransp.Eliminar(Val(TextBox1.Text)) = True Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If


    End Sub
    ''' <summary>
    ''' Any failure exits before the mode switch below, so the form stays in edit mode and the user
    ''' can correct the data and retry.
    ''' </summary>
    Private Sub Grabar()

        If TextBox2.Text.Length = 0 Then
            Mensaje("El código no puede quedar en blanco!!!")
            Exit Sub
        End If

        If Me.cmdGrabar.Text = "&Grabar" Then

            ' On insert only, a nonzero result from Validar_Tabla means this NUMTRANSPORTE already
            ' exists for the company.
            If sentFuncion.Validar_Tabla("CODTRANSPORTE", "TIPOTRANSPORTE", "NUMTRANSPORTE", TextBox2.Text.Trim, Principal.EmpCodigo) <> 0 Then
                Mensaje("Código Existe..!!!")
                TextBox2.Focus()
                Exit Sub
            End If
            If sentTipoTransp.Insertar(Principal.UsuCodigo, Principal.EmpCodigo, TextBox2.Text, TextBox3.Text) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("Registro no se guardo")
                Exit Sub
            End If
        Else
            ' A modification is keyed by the hidden TextBox1 code, while TextBox2 stays read-only
            ' and is sent as entered.
            If sentTipoTransp.Modificar(TextBox1.Text, Principal.UsuCodigo, TextBox2.Text, TextBox3.Text) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro no se ha modificado")
                Exit Sub
            End If
        End If
        TextBox2.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' Setting CargarDatos here means a modification is reloaded only at the next navigation,
        ' which then starts from the first row.
        CargarDatos = True

        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            ' After an insert, the list is reloaded and the view jumps to its last row.
            Limpiar()
            VerificarDatos()
            Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
            AsignarDataBinds(ds)
        End If
    End Sub
    ''' <summary>
    ''' Bindings are removed first so that the blank fields and anything typed are not tied to the
    ''' current rows of ds or DsMover.
    ''' </summary>
    Sub Nuevo()
        Try
            TextBox1.DataBindings.Clear()
            TextBox2.DataBindings.Clear()
            TextBox3.DataBindings.Clear()
            Limpiar()
            DeshabilitarBotones()
            estado = 0
            TextBox2.Focus()
        Catch
        Finally
        End Try
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub
    Private Sub cmdbuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        buscar()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the program folder: "add" entries under configuration/Usuario with
    ''' key and value attributes. Keys that are absent keep the designer defaults.
    ''' </summary>
    Sub Configuraciones()
        ' Neither the file load nor the configuration/Usuario lookup is guarded. A missing file,
        ' element or "key" attribute therefore throws out of the form's Load.
        Dim thisAssemply As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim thisLocation As String = thiSAssemply.Location
        Dim sAux As String = thisLocation
        sAux = System.IO.Path.GetDirectoryName(thisLocation)
        Dim configFile As New System.IO.FileInfo(sAux & "\ElriVo.xml")
        Dim xDoc As New XmlDocument
        Dim xName As XmlNode


        xDoc.Load(configFile.FullName)

        For Each xName In xDoc("configuration")("Usuario")
            If xName.Name = "add" Then
                If xName.Attributes.GetNamedItem("key").Value = "TipoTransporteEstado" Then
                    ' Only the exact value "1" maximizes the window, and any other value gives a
                    ' normal window.
                    If xName.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xName.Attributes.GetNamedItem("key").Value = "TipoTransporteColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xName.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xName.Attributes.GetNamedItem("key").Value = "TipoTransporteColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xName.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Enter moves focus on to the description field. A NUL key character is marked as handled.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscci As Short = CShort(Asc(e.KeyChar))

        If KeyAscci = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscci = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter in the description moves focus to cmdGrabar, so Enter, Enter reaches the save button
    ''' from the code field.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscci As Short = CShort(Asc(e.KeyChar))

        If KeyAscci = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscci = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The helper's returned string goes straight to Mensaje, which stays silent for "0".
        Mensaje(sentFuncion.crear_validated_codigo(Me.cmdGrabar, TextBox2, TextBox3, "CODTRANSPORTE", "TIPOTRANSPORTE", "NUMTRANSPORTE", Principal.EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The description is stored in upper case. When it is left empty, a message is shown and
        ' focus is pulled back to the field.
        TextBox3.Text = TextBox3.Text.ToUpper

        If TextBox3.Text.Length = 0 Then
            Mensaje("Descripcion no puede quedar en blanco")
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only the values of existing "add" entries for the three keys are rewritten, and keys absent
    ''' from the file are not added. The same unguarded load as in Configuraciones applies here.
    ''' </summary>
    Private Sub TipoTransporte_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim thisAssemply As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim thisLocation As String = thiSAssemply.Location
        Dim sAux As String = thisLocation
        sAux = System.IO.Path.GetDirectoryName(thisLocation)
        Dim configFile As New System.IO.FileInfo(sAux & "\ElriVo.xml")
        Dim xDoc As New XmlDocument
        Dim xName As XmlNode

        xDoc.Load(configFile.FullName)

        For Each xName In xDoc("configuration")("Usuario")
            If xName.Name = "add" Then
                If xName.Attributes.GetNamedItem("key").Value = "TipoTransporteEstado" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xName.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xName.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If xName.Attributes.GetNamedItem("key").Value = "TipoTransporteColor1" Then
                    xName.Attributes.GetNamedItem("value").Value = color1
                End If
                If xName.Attributes.GetNamedItem("key").Value = "TipoTransporteColor2" Then
                    xName.Attributes.GetNamedItem("value").Value = color2
                End If
            End If

        Next

        ' The whole document is written back to the same file beside the assembly.
        xDoc.Save(configFile.FullName)

    End Sub

    Private Sub TipoCliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Repaints so that the gradient is stretched to the new client size.
        Me.Refresh()
    End Sub
End Class
End Namespace
