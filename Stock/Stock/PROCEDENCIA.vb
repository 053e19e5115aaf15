' A Windows Forms screen for keeping the PROCEDENCIA records of the current company (EmpCodigo),
' each a code and a description, with insert, update, delete, browse and search. Record keys are
' loaded into ds, and the current key is bound to TextBox1.Tag. Each move reads that key, loads
' its row into DsMover and rebinds both text boxes to it. CargarDatos makes VerificarDatos reload
' ds only after load, save, cancel or delete. The estado field and cmdGrabar's caption decide
' whether Grabar inserts or updates, and whether leaving TextBox1 checks for a duplicate code.
' Window state and the two gradient colors are read from ElriVo.xml on load and written back on
' close.
Imports MetroFramework
Imports System.Reflection
Imports System.Xml
Namespace stock
Partial Public Class PROCEDENCIA
    Dim max As New Funcion.Funcion
    Dim fecha As New Funcion.Funcion 'modif
    Dim sentFuncion As New Funcion.Funcion 'modif
    Dim objProcedencia As New SentProcedencia.Procedencia 'modif
    ''' <summary>
    ''' Limpiar sets 1, Nuevo then sets 0, and Modificar sets 2. Only 0 turns on the duplicate-code
    ''' check in TextBox1_Leave, and only 2 lets Grabar take its update branch.
    ''' </summary>
    Dim estado As Integer = 0 'modif indica el estado para la funcion buscar.
    Dim conectar As New Funcion.Funcion 'conectamos para validar la existencia de datos
    Dim cnn As New SqlClient.SqlConnection 'necesario para validar los datos
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' True means the next VerificarDatos call refetches ds from the database. It starts True so
    ''' the first load reads data, and it is cleared once the data is loaded.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds one "Table" of record keys. The form's BindingContext position on that table marks the
    ''' current record for navigation.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds the full row, with code and description, for the single key under the current
    ''' position. It is replaced on every move.
    ''' </summary>
    Dim DsMover As New DataSet

    ''' <summary>
    ''' color1 and color2 are set only in ColorChanged and are written to the XML in _Closing.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        ' Refresh the form's drawing as one of the colors was changed
        Me.Refresh()
        ' The color's Name is stored so that Configuraciones can rebuild it with Color.FromName on
        ' the next load.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left color to the
    ''' bottom-right color. LinearGradientBrush throws when the rectangle has zero width or height,
    ''' as on a minimized form; the empty Catch then skips painting, and Finally disposes any brush
    ''' that was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As System.Drawing.Brush = Nothing
        Try
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not lgBrush Is Nothing Then lgBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched across the client area, so a size change invalidates the whole
    ''' background, not just the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Redraw the form if it is resized so the gradient background is drawn correctly
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' All user feedback in this form goes through here. The popup shows itself at once and fades
    ''' out on its own at the given speed.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)

        WinPopup1.WinPopupTitulo = "ElriVo Stock"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True 'False = Esperar que pulse clic sobre el winpopup
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True 'False = Sin desvanecimiento'
    End Sub
#Region "Configuraciones"

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. Every "add" node under
    ''' configuration/Usuario must carry both "key" and "value" attributes. A missing file or
    ''' section throws out of Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly
        Dim fullName As String = ensamblado.Location
        Dim info As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(fullName) & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(info.FullName)
        For Each node As XmlNode In xmlDoc("configuration")("Usuario")
            Select Case node.Name
                Case "add"
                    ' Any value other than "1" gives a normal window.
                    If node.Attributes.GetNamedItem("key").Value = "Procedencia" Then
                        If node.Attributes.GetNamedItem("value").Value = "1" Then
                            Me.WindowState = FormWindowState.Maximized
                        Else
                            Me.WindowState = FormWindowState.Normal
                        End If
                    End If
                    If node.Attributes.GetNamedItem("key").Value = "ProcedenciaColor1" Then
                        TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)

                    End If
                    If node.Attributes.GetNamedItem("key").Value = "ProcedenciaColor2" Then
                        BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)

                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Reloads the same file and overwrites the values of the three keys, then saves it. Only nodes
    ''' already in the file are updated; a missing key is never added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly
        Dim fullName As String = ensamblado.Location
        Dim info As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(fullName) & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(info.FullName)

        For Each node As XmlNode In xmlDoc("configuration")("Usuario")
            Select Case node.Name
                Case "add"
                    If node.Attributes.GetNamedItem("key").Value = "Procedencia" Then
                        If Me.WindowState = FormWindowState.Maximized Then
                            node.Attributes.GetNamedItem("value").Value = "1"
                        Else
                            node.Attributes.GetNamedItem("value").Value = "0"
                        End If
                    End If
                    If node.Attributes.GetNamedItem("key").Value = "ProcedenciaColor1" Then
                        node.Attributes.GetNamedItem("value").Value = color1
                    End If
                    If node.Attributes.GetNamedItem("key").Value = "ProcedenciaColor2" Then
                        node.Attributes.GetNamedItem("value").Value = color2
                    End If
            End Select
        Next
        xmlDoc.Save(info.FullName)
    End Sub
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Closes the form when the pressed character is Escape (code 27).
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region
#Region "Habilitar y deshabilitar botones"
    ''' <summary>
    ''' Browse mode: everything except saving and cancelling is available.
    ''' </summary>
    Public Sub HabilitarBotones()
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
    End Sub

    ''' <summary>
    ''' Edit mode: only Grabar and Cancelar stay enabled, so navigation, search and delete cannot
    ''' move off the record being edited.
    ''' </summary>
    Public Sub DeshabilitarBotones()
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
    End Sub
#End Region
#Region "Verificar Datos"
    ''' <summary>
    ''' Refetches the key list only when CargarDatos is set, then rebinds and clears the flag.
    ''' Repeated navigation calls therefore reuse the loaded ds and do not hit the database again.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            ds.Clear()
            ds = objProcedencia.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
#End Region
#Region "Asignar y limpiar DataBinds"
    ''' <summary>
    ''' Works in two steps. First, TextBox1.Tag is bound to the key at the current ds position. Then
    ''' that key is read back, and DsMover is loaded with the row for it. For example, a Tag of "15"
    ''' leads to DsRecorrerDescripcion(15). Val turns a non-numeric Tag into 0.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox1.DataBindings.Clear() : TextBox2.DataBindings.Clear()
        ' This binding must come before the DsMover load. It uses the same BindingContext manager
        ' as the navigation methods, so Tag already holds the key at the position they just set.
        TextBox1.DataBindings.Add(New Binding("tag", ds, "Table.CODPROCEDENCIA"))

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = objProcedencia.DsRecorrerDescripcion(CLng(Val(TextBox1.Tag))) 'modif
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPROCEDENCIA"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPROCEDENCIA"))

        ' Trims the displayed values after binding, so saved text and comparisons see no
        ' surrounding blanks.
        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
    End Sub

    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear() : TextBox1.DataBindings.Clear() : TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' The estado value of 1 blocks both the duplicate check and the update branch, so callers that
    ''' need another state must set it after this call.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = "" : TextBox2.Text = ""
        estado = 1
    End Sub
#End Region
#Region "Asginar texto a los controles"
    ''' <summary>
    ''' Grabar compares cmdGrabar's caption with "&amp;Grabar", so changing these captions changes
    ''' how saving behaves.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Código:" : Label2.Text = "Descripcion"
        cmdNuevo.Text = "&Nuevo" : cmdModificar.Text = "&Modificar" : cmdGrabar.Text = "&Grabar" : cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar" : cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero" : cmdAnterior.Text = "&Anterior" : cmdSiguiente.Text = "&Siguiente" : cmdUltimo.Text = "&Ultimo"
    End Sub
#End Region
#Region "Carga del Formulario"
    ''' <summary>
    ''' The order matters. Controls are styled and captioned, the boxes are cleared, settings are
    ''' read and buttons enabled; the connection is opened before VerificarDatos does the first data
    ''' read.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto() : Limpiar() : Configuraciones() : HabilitarBotones()
        conectar.Conectar()
        VerificarDatos()
    End Sub
#End Region
#Region "Texto Al Recibir"
    ''' <summary>
    ''' Only the direct children of elControl are visited, with no recursion into containers. Types
    ''' are matched by exact type name, so a subclass is skipped unless its name is listed. Each
    ''' font size is the configured size plus 0.25 points: for example, a TAMANO1 of 8 gives 8.25
    ''' pt. Each color is built from the red, green and blue parts of a CONCOLOR value.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)

        Dim red As New Funcion.Funcion
        Dim tam1 As Single
        Dim tam2 As Single
        Dim tam3 As Single
        Dim tam4 As Single

        tam1 = TAMANO1 + 0.25
        tam2 = TAMANO2 + 0.25
        tam3 = TAMANO3 + 0.25
        tam4 = TAMANO4 + 0.25

        For Each c As System.Windows.Forms.Control In elControl.Controls

            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" _
           Or c.GetType.Name = "ComboBox" Or c.GetType.Name = "CheckedListBox" Then
                '-- House keeping
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(red.ColorRed(CONCOLOR1), red.ColorGreen(CONCOLOR1), red.ColorBlue(CONCOLOR1))
            End If

            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", tam2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(red.ColorRed(CONCOLOR2), red.ColorGreen(CONCOLOR2), red.ColorBlue(CONCOLOR2))
            End If

            If c.GetType.Name = "CheckBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(red.ColorRed(CONCOLOR4), red.ColorGreen(CONCOLOR4), red.ColorBlue(CONCOLOR4))
            End If

            If c.GetType.Name = "Button" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", tam3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(red.ColorRed(CONCOLOR3), red.ColorGreen(CONCOLOR3), red.ColorBlue(CONCOLOR3))
            End If

        Next
    End Sub
#End Region
#Region "Botones"
    ''' <summary>
    ''' The button handlers only delegate to the matching operation, so the same operations could be
    ''' started from elsewhere.
    ''' </summary>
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
        Me.Buscar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infProcedencia()
    End Sub
#End Region
#Region "GRABAR"
    ''' <summary>
    ''' Only an empty TextBox2 stops the save. Otherwise the caption picks the branch: "&amp;Grabar"
    ''' inserts, while "&amp;Grabar Mod." together with estado 2 updates.
    ''' </summary>
    Private Sub Grabar()
        If TextBox2.Text.Length = 0 Then
            Mensaje("El código no puede quedar en blanco!!!")
        Else

            If cmdGrabar.Text = "&Grabar" Then
                ' Insertar's result is converted to Integer, and any nonzero value is reported as
                ' success.
                Dim resultado As Integer = CInt(objProcedencia.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo))
                If resultado <> 0 Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("Registro no se ha guardado")
                End If
            End If

            If cmdGrabar.Text = "&Grabar Mod." And estado = 2 Then 'Modifico
                ' The update targets the key held in TextBox1.Tag, which comes from the bound
                ' record or from a search. The caption is reset to "&Grabar" whether or not the
                ' update works.
                If objProcedencia.Modificar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                    Mensaje("Registro Modificado")
                    cmdGrabar.Text = "&Grabar"
                Else
                    Mensaje("Registro no se ha modificado")
                    cmdGrabar.Text = "&Grabar"
                End If
            End If
            ' Runs even when neither branch ran. The form is cleared, the key list is forced to
            ' reload and rebind, and browse mode is restored.
            Limpiar()
            CargarDatos = True
            VerificarDatos()
            HabilitarBotones()

        End If
    End Sub
#End Region
#Region "NUEVO"
    ''' <summary>
    ''' Bindings are cleared first, so emptying the text boxes does not write into the bound DsMover
    ''' row. estado is set to 0 after Limpiar, because Limpiar sets it to 1.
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
#End Region
#Region "MODIFICAR"
    ''' <summary>
    ''' Bindings and TextBox1.Tag are kept, so the update in Grabar applies to the record on screen.
    ''' </summary>
    Private Sub Modificar()
        Try
            estado = 2
            TextBox2.Focus()
            DeshabilitarBotones()
            ' This caption is what makes Grabar update instead of insert. Cancelar and any
            ' update attempt restore it.
            cmdGrabar.Text = "&Grabar Mod."
        Catch
        Finally
        End Try
    End Sub
#End Region
#Region "CANCELAR"
    ''' <summary>
    ''' Discards any typed changes by reloading from the database and rebinding to the current key
    ''' list.
    ''' </summary>
    Private Sub Cancelar()
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        End If
        Limpiar()
        cmdNuevo.Focus()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
    End Sub
#End Region
#Region "ELIMINAR"
    ''' <summary>
    ''' Asks for confirmation through frmMensaje, and only a Yes result deletes. The key comes from
    ''' TextBox1.Tag. After a successful delete, the list is reloaded so the deleted key leaves
    ''' navigation.
    ''' </summary>
    Private Sub Eliminar()

        Dim messageBoxVB As New frmMensaje
        messageBoxVB.lblMensaje.Text = "Esta seguro de eliminar?"
        messageBoxVB.ShowDialog()
        If messageBoxVB.DialogResult = Windows.Forms.DialogResult.Yes Then
            If objProcedencia.Eliminar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        messageBoxVB.Dispose()

    End Sub
#End Region
#Region "MOVIMIENTO"
    ''' <summary>
    ''' Each move makes sure ds is loaded, sets the position, then rebinds so DsMover follows the
    ''' new key. The currency manager keeps the position within 0 to Count - 1, so Anterior on the
    ''' first record stays on the first record.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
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
        ' With a table of 5 keys, the position becomes 4.
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds()
    End Sub
#End Region
#Region "BUSCAR"
    ''' <summary>
    ''' The search dialog returns its choice in Campo_clave_tablas and Campo_numero_tablas, and a
    ''' key of 0 leaves the form as it was. Otherwise the key goes into TextBox1.Tag, so Modificar
    ''' and Eliminar then act on the record that was found.
    ''' </summary>
    Private Sub Buscar()

        MdBuscador.Buscar_Tabla_Ultimo("PROCEDENCIA", "DESPROCEDENCIA", "CODPROCEDENCIA", "NUMPROCEDENCIA", "Buscar Procedencia", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas = 0 Then

        Else
            TextBox1.Tag = Campo_clave_tablas
            TextBox1.Text = Campo_numero_tablas
            TextBox2.Text = sentFuncion.Descripcion_Tabla("DESPROCEDENCIA", "PROCEDENCIA", "CODPROCEDENCIA", Campo_clave_tablas, EmpCodigo)

        End If

    End Sub

    ''' <summary>
    ''' Works like AsignarDataBinds, but the key is passed in and no Tag binding is made, so
    ''' navigation state in ds is not touched.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        TextBox1.DataBindings.Clear() : TextBox2.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = objProcedencia.DsRecorrerDescripcion(parametro)

        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPROCEDENCIA"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPROCEDENCIA"))

        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim

    End Sub
#End Region
#Region "VALIDACION TEXTBOX"


    ''' <summary>
    ''' TextBox1 also has TextBox1_KeyPress1 handling the same event, and both handlers run for
    ''' every key.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts only letters (including ñ and accented vowels), digits, / &amp; # @, space,
    ''' Backspace (8) and Enter (13). Any other character is swallowed by setting Handled; for
    ''' example "-" is not found by InStr, becomes 0, and is dropped. Enter moves to Grabar in edit
    ''' mode, or to Nuevo otherwise.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Dim numeros As Object
        numeros = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " "

        If InStr(numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If cmdGrabar.Enabled Then
                    cmdGrabar.Select()
                Else
                    cmdNuevo.Focus()
                End If
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Forces the code to upper case. In new-record mode (estado 0), Validar_Tabla returning True
    ''' means the code already exists for this company, and focus is sent back.
    ''' </summary>
    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        TextBox1.Text = TextBox1.Text.ToUpper
        If estado = 0 Then
            If sentFuncion.Validar_Tabla("CODPROCEDENCIA", "PROCEDENCIA", "NUMPROCEDENCIA", TextBox1.Text, EmpCodigo) Then
                Mensaje("Codigo ya existe") : TextBox1.Focus()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Up and Down both switch focus to the other box; TextBox2_KeyDown does the reverse.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Applies the same character filter as TextBox2, with Enter moving to TextBox2.
    ''' </summary>
    Private Sub TextBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim numeros As Object
        numeros = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " "

        If InStr(numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox1.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox1.Focus()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Shows whatever message crear_validated_codigo returns for the code just entered. It is given
    ''' the save button and both text boxes, along with the table, column and company to check
    ''' against.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "CODPROCEDENCIA", "PROCEDENCIA", "NUMPROCEDENCIA", EmpCodigo))
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
#End Region
End Class
End Namespace
