' Maintains brand records for the current company in a form that browses the brand codes returned
' for EmpCodigo and edits them. The browsing dataset `ds` supplies only the key under the cursor,
' and a second dataset `DsMover` is fetched for that key to fill the number and description boxes.
' The `estado` field and the caption of cmdGrabar together decide whether saving inserts a record
' or modifies one. The two button sets switch the form between browsing and editing. Window state
' and gradient colours are read from an XML settings file beside the assembly on load and written
' back on closing.
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports System.Configuration
Imports System.Data.SqlClient
Namespace stock
Partial Public Class MARCAS
#Region "Variables"
    Dim max As New Funcion.Funcion()
    Dim fecha As New Funcion.Funcion()
    Dim sentFuncion As New Funcion.Funcion()
    ''' <summary>
    ''' Every record operation goes through this object: loading the code list and the shown record,
    ''' inserting, modifying and deleting.
    ''' </summary>
    Dim sentMarcas As New SentMarcas.Marcas()
    ''' <summary>
    ''' Holds the edit mode. Nuevo sets 0, which enables the duplicate-code check on leaving
    ''' TextBox1. Limpiar sets 1. Modificar sets 2, which Grabar requires before it modifies.
    ''' </summary>
    Dim estado As Integer = 0
    Dim conectar As New Funcion.Funcion()
    Dim cnn As New SqlClient.SqlConnection()
    Dim ann As New Funcion.Sistema()
    ''' <summary>
    ''' Starts True so the first VerificarDatos call loads ds. Grabar, Cancelar and a successful
    ''' Eliminar set it back to True to force a reload.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Only the key column of ds is bound, and the BindingContext position over its "Table" is the
    ''' navigation cursor. DsMover holds the full row for the current key.
    ''' </summary>
    Dim ds As New DataSet()
    Dim DsMover As New DataSet()
#End Region
#Region "Colores del formulario"
    ''' <summary>
    ''' Filled only by ColorChanged, and _Closing saves these strings rather than reading the
    ''' pickers again.
    ''' </summary>
    Dim color1, color2 As String
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient between the two picker colours. The empty
    ''' Catch leaves the background unpainted if brush creation fails, for example for a zero-sized
    ''' client area when the form is minimised.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim myLinearGradientBrush As Brush = Nothing
        Try
            'Here, you indicate the boundaries of your gradient. In this case, use the client rectangle. The 4th 
            Dim r As System.Drawing.Rectangle = Me.ClientRectangle
            ' param is the top left color, and the 5th param is the bottom right color.
            myLinearGradientBrush = New LinearGradientBrush(r, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)

            'Finally, you fill the rectangle.
            e.Graphics.FillRectangle(myLinearGradientBrush, r)
        Catch
        Finally
            ' Disposed in Finally so the brush is released whether painting succeeded or failed.
            If Not myLinearGradientBrush Is Nothing Then myLinearGradientBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient depends on ClientRectangle, so it is repainted at the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
#End Region
#Region "Acceso a Mensajes"
    ''' <summary>
    ''' Status and validation feedback in this form goes through WinPopup1 with auto-hide and fade
    ''' settings rather than a modal box.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo Stock"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
#End Region
#Region "Configuraciones"
    ''' <summary>
    ''' Expects a configuration/Usuario element whose add children each carry key and value
    ''' attributes. A missing file, element or attribute throws here, and the exception escapes into
    ''' _Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim aa As Assembly = Assembly.GetExecutingAssembly
        Dim a As String = aa.Location
        Dim settingsFilePath As String = a
        settingsFilePath = Path.GetDirectoryName(a)
        Dim FINAL As New FileInfo(settingsFilePath + "\ElriVo.xml")
        Dim archivo As New XmlDocument
        archivo.Load(FINAL.FullName)
        Dim elementos As XmlNode
        For Each elementos In archivo("configuration")("Usuario")
            If elementos.Name = "add" Then
                If elementos.Attributes.GetNamedItem("key").Value = "MarcasEstado" Then
                    ' Only the exact string "1" maximises the window, and any other value gives a
                    ' normal window.
                    If elementos.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The colour is stored by name, or as hex ARGB when it has no known name, and read back with Funcion.AColor.
                If elementos.Attributes.GetNamedItem("key").Value = "MarcasColor1" Then TopLeftColor.Color = Global.Funcion.Funcion.AColor(elementos.Attributes.GetNamedItem("value").Value.ToString)
                If elementos.Attributes.GetNamedItem("key").Value = "MarcasColor2" Then BottomRightColor.Color = Global.Funcion.Funcion.AColor(elementos.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the same three keys that Configuraciones reads. Only add entries already present in
    ''' the file are updated, and none are created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim aa As Assembly = Assembly.GetExecutingAssembly
        Dim a As String = aa.Location
        Dim settingsFilePath As String = a
        settingsFilePath = Path.GetDirectoryName(a)
        Dim FINAL As New FileInfo(settingsFilePath + "\ElriVo.xml")
        Dim archivo As New XmlDocument
        archivo.Load(FINAL.FullName)
        Dim elementos As XmlNode
        For Each elementos In archivo("configuration")("Usuario")
            If elementos.Name = "add" Then
                If elementos.Attributes.GetNamedItem("key").Value = "MarcasEstado" Then
                    ' Stores "1" for maximised and "0" otherwise, matching what Configuraciones
                    ' expects.
                    If Me.WindowState = FormWindowState.Maximized Then elementos.Attributes.GetNamedItem("value").Value = "1" Else elementos.Attributes.GetNamedItem("value").Value = "0"
                End If
                If elementos.Attributes.GetNamedItem("key").Value = "MarcasColor1" Then elementos.Attributes.GetNamedItem("value").Value = color1
                If elementos.Attributes.GetNamedItem("key").Value = "MarcasColor2" Then elementos.Attributes.GetNamedItem("value").Value = color2
            End If
        Next
        ' Overwrites the settings file in place, so other keys in the file are kept as loaded.
        archivo.Save(FINAL.FullName)
    End Sub
#End Region
#Region "Habilitar / Deshabilitar Botones"
    ''' <summary>
    ''' Closes the form when the typed character is Escape (code 27).
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Escape Then Me.Close()
    End Sub
    ''' <summary>
    ''' Browse mode. Its Enabled values are the exact opposite of DeshabilitarBotones for the same
    ''' ten buttons. cmdReporte is left as it is.
    ''' </summary>
    Public Sub HabilitarBotones()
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
    End Sub
    ''' <summary>
    ''' Edit mode: only saving and cancelling stay available, so navigation cannot move the cursor
    ''' under a pending edit.
    ''' </summary>
    Public Sub DeshabilitarBotones()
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
    End Sub
#End Region
#Region "Manejo de Datos"
    ''' <summary>
    ''' Refetches ds only when CargarDatos is set and then clears the flag, so repeated navigation
    ''' calls reuse the loaded codes.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = sentMarcas.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Works in two steps, and the order matters. First the Tag is bound to CODMARCAS at the
    ''' current ds position, and then that Tag is read to fetch DsMover. For example, if the cursor
    ''' is on a row with CODMARCAS 17, then Tag is 17 and DsRecorrerDescripcion(17) supplies the
    ''' number and description shown.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox1.DataBindings.Add(New Binding("tag", ds, "Table.CODMARCAS"))
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentMarcas.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMMARCAS"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMARCAS"))
        ' Strips surrounding spaces from the values just pushed in by the bindings.
        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
    End Sub
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Sets estado to 1. Nuevo overrides this with 0 afterwards, so it must call Limpiar before
    ''' changing estado.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        estado = 1
    End Sub
    Private Sub Texto()
        Label1.Text = "Código:"
        Label2.Text = "Descripcion"
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"
    End Sub
#End Region
#Region "Load"
    ''' <summary>
    ''' Fonts and labels are set up first and settings applied before data access. VerificarDatos
    ''' runs last, after Conectar, and loads ds because CargarDatos is still True.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AsignarEventos(Me)
        Me.Texto()
        Me.Limpiar()
        Me.Configuraciones()
        Me.HabilitarBotones()
        conectar.Conectar()
        Me.VerificarDatos()
    End Sub
    ''' <summary>
    ''' Visits only the direct children of elControl, so controls inside a container keep their
    ''' fonts. Matching is by exact runtime type name, so a derived control with another name is
    ''' skipped. Each size is its setting plus 0.25; for example, 8 gives 8.25 points.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim f As New Funcion.Funcion
        Dim t1 As Single = TAMANO1 + 0.25
        Dim t2 As Single = TAMANO2 + 0.25
        Dim t3 As Single = TAMANO3 + 0.25
        Dim t4 As Single = TAMANO4 + 0.25
        For Each cntrl As Control In elControl.Controls
            If cntrl.GetType().Name = "TextBox" Or cntrl.GetType().Name = "RadioButton" Or cntrl.GetType().Name = "TxtConta" Or cntrl.GetType().Name = "ComboBox" Or cntrl.GetType().Name = "CheckedListBox" Then
                cntrl.Font = New System.Drawing.Font("Microsoft Sans Serif", t1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = Color.FromArgb(CByte(f.ColorRed(CONCOLOR1)), CByte(f.ColorGreen(CONCOLOR1)), CByte(f.ColorBlue(CONCOLOR1)))
            End If
            If cntrl.GetType().Name = "Label" Or cntrl.GetType().Name = "GroupBox" Then
                cntrl.Font = New System.Drawing.Font("Microsoft Sans Serif", t2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = Color.FromArgb(CByte(f.ColorRed(CONCOLOR2)), CByte(f.ColorGreen(CONCOLOR2)), CByte(f.ColorBlue(CONCOLOR2)))
            End If
            If cntrl.GetType().Name = "CheckBox" Then
                cntrl.Font = New System.Drawing.Font("Microsoft Sans Serif", t1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = Color.FromArgb(CByte(f.ColorRed(CONCOLOR4)), CByte(f.ColorGreen(CONCOLOR4)), CByte(f.ColorBlue(CONCOLOR4)))
            End If
            If cntrl.GetType().Name = "Button" Then
                cntrl.Font = New System.Drawing.Font("Microsoft Sans Serif", t3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = Color.FromArgb(CByte(f.ColorRed(CONCOLOR3)), CByte(f.ColorGreen(CONCOLOR3)), CByte(f.ColorBlue(CONCOLOR3)))
            End If
        Next
    End Sub
#End Region
#Region "Manejo de Botones"
    ''' <summary>
    ''' These handlers only forward to the matching routine in the Funciones region.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Me.Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Me.Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Me.Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Me.Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Me.Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Me.Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Me.Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Me.Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Me.Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        Me.infMarcas()
    End Sub
#End Region
#Region "Funciones"
    ''' <summary>
    ''' Requires a non-empty description. The "&amp;Grabar" caption inserts TextBox1.Text as a new
    ''' number. The "&amp;Grabar Mod." caption with estado 2 modifies the record whose key is in
    ''' TextBox1.Tag. Whatever the outcome, the form is cleared, ds reloaded and browse mode
    ''' restored.
    ''' </summary>
    Private Sub Grabar()
        If TextBox2.Text.Length = 0 Then
            Mensaje("El código no puede quedar en blanco!!!")
        Else
            If cmdGrabar.Text = "&Grabar" Then
                Dim ResultadoBoolean As Boolean
                Dim ResultadoInteger As Integer
                ResultadoBoolean = sentMarcas.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
                ResultadoInteger = CType(ResultadoBoolean, Integer)
                If ResultadoBoolean Then Me.Mensaje("Registro guardado correctamente") Else Me.Mensaje("Registro no se ha guardado")
            End If
            ' The insert branch has already been decided before this line can reset the caption,
            ' so one call never both inserts and modifies.
            If cmdGrabar.Text = "&Grabar Mod." And estado = 2 Then
                If sentMarcas.Modificar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Mensaje("Registro Modificado")
                    ' The caption returns to "&Grabar" only on success. After a failure, the next
                    ' save is still treated as a modification.
                    cmdGrabar.Text = "&Grabar"
                Else
                    Mensaje("Registro no se ha modificado")
                End If
            End If
            ' Rebinding goes through a freshly fetched ds, so the view shows the row at that
            ' dataset's starting position.
            Limpiar()
            CargarDatos = True
            VerificarDatos()
            HabilitarBotones()
        End If
    End Sub
    ''' <summary>
    ''' Bindings are removed before the boxes are blanked, so clearing them does not touch the
    ''' displayed record. estado is set to 0 after Limpiar to arm the duplicate check.
    ''' </summary>
    Private Sub Nuevo()
        Try
            TextBox1.DataBindings.Clear()
            TextBox2.DataBindings.Clear()
            Limpiar()
            DeshabilitarBotones()
            estado = 0
            TextBox1.Focus()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the bindings and TextBox1.Tag, because Grabar uses that Tag as the key of the record
    ''' being modified.
    ''' </summary>
    Private Sub Modificar()
        Try
            estado = 2
            TextBox2.Focus()
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Restores the insert caption, returns to browse mode and reloads ds, discarding edits in the
    ''' boxes.
    ''' </summary>
    Private Sub Cancelar()
        If cmdGrabar.Text = "&Grabar Mod." Then cmdGrabar.Text = "&Grabar"
        Limpiar()
        cmdNuevo.Focus()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
    End Sub
    ''' <summary>
    ''' Deletes only after the confirmation dialog returns Yes, using the current Tag as key. On
    ''' failure the shown data is left as it was.
    ''' </summary>
    Private Sub Eliminar()
        Dim Resp = New frmMensaje()
        Resp.lblMensaje.Text = "Esta seguro de eliminar?"
        Resp.ShowDialog()
        If Resp.DialogResult = DialogResult.Yes Then
            If sentMarcas.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        Resp.Dispose()
    End Sub
    ''' <summary>
    ''' VerificarDatos runs first so ds exists before its BindingContext is used. Moving the
    ''' position updates the Tag binding, and AsignarDataBinds then fetches the row for the new key.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        ' CurrencyManager clamps Position, so pressing Anterior on the first row stays at 0.
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        ' For 12 rows this gives position 11.
        Me.BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Fills the search dialog from CODMARCAS, NUMMARCAS and DESMARCAS of MARCAS for the company.
    ''' It shows the chosen code directly without moving the ds cursor, so later navigation
    ''' continues from the previous position.
    ''' </summary>
    Private Sub Buscar()
        Dim VarBuscar As String = "DESMARCAS"
        Dim frmbuscar1 As New Buscar()
        Dim coneccion As New Funcion.Funcion()
        frmbuscar1.Text = "Marcas"
        With frmbuscar1
            .Cargar_Datos(coneccion.Buscar("CODMARCAS", "NUMMARCAS", VarBuscar, "MARCAS", EmpCodigo, 1))
        End With
        frmbuscar1.ShowDialog()
        If frmbuscar1.DialogResult = DialogResult.OK Then
            Dim Resultado As parametros
            Resultado = frmbuscar1.ResultadoBusqueda
            TextBox1.Text = Resultado.CodBuscar
            AsignarDataBindsBuscar(Resultado.CodBuscar)
        End If
        frmbuscar1.Dispose()
    End Sub
    ''' <summary>
    ''' Matches AsignarDataBinds, except that the Tag is assigned from the search result instead of
    ''' being bound to ds. That keeps Modificar and Eliminar acting on the found record.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentMarcas.DsRecorrerDescripcion(parametro)
        TextBox1.Tag = parametro
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMMARCAS"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMARCAS"))
        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
    End Sub
#End Region
#Region "KeyPress"
    ''' <summary>
    ''' Enter (13) moves on to the description. A NUL character is swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then TextBox2.Focus()
        If Tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves focus to the save button, so a new record can be entered with the keyboard
    ''' alone.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then cmdGrabar.Focus()
        If Tecla = 0 Then e.Handled = True
    End Sub
#End Region
#Region "Leave"
    ''' <summary>
    ''' Uppercases the number. While estado is 0, a non-zero result from Validar_Tabla means the
    ''' number already exists for the company, and focus is returned to the box.
    ''' </summary>
    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.Leave
        TextBox1.Text = TextBox1.Text.ToUpper()
        If estado = 0 Then
            If sentFuncion.Validar_Tabla("CODMARCAS", "MARCAS", "NUMMARCAS", TextBox1.Text, EmpCodigo) <> 0 Then
                Mensaje("Codigo ya existe")
                TextBox1.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uppercases the description and keeps focus in the box while it is empty.
    ''' </summary>
    Private Sub TextBox2_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox2.Leave
        TextBox2.Text = TextBox2.Text.ToUpper()
        If TextBox2.Text.Length = 0 Then
            Mensaje("Descripcion no puede quedar en blanco")
            TextBox2.Focus()
        End If
    End Sub
#End Region
#Region "TextChange"
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub
#End Region

    ''' <summary>
    ''' Passes the report built by informe.infMarcas to VerListado.
    ''' </summary>
    Private Sub infMarcas()
        VerListado(informe.infMarcas(1, "Listado de Marcas"))
    End Sub
End Class
End Namespace
