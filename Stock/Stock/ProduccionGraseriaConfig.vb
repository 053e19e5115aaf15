' Maintains the product list for this production configuration, scoped by EmpCodigo, on a form
' with a gradient background whose colors and window state persist in ElriVo.xml. Load sets
' captions and tooltips, fills the grid through ProduccionConfig, wires events and then reads the
' XML; closing writes the same entries back. A product is chosen in TextBox3, by typing and
' validating or by the asterisk search, and its key travels in TextBox3.Tag into Grabar or
' Eliminar, which call ProduccionConfig and reload the grid. A grid click sets
' registroSeleccionado, which Eliminar requires and Limpiar clears.
Namespace Stock
Partial Public Class ProduccionGraseriaConfig
    ''' <summary>
    ''' Data-access object behind every read, insert, modify and delete on this form.
    ''' </summary>
    Dim ProduccionConfig As New SentProduccionGraseriaProduccion.ProduccionGraseriaProduccion
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Created empty in Texto; Grabar only uses it for its BindingContext position.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' The name "Resultado" matches the MappingName in DGStyle. CargarGrilla replaces this table
    ''' with the one returned by ProduccionConfig, so that table's name decides whether the style
    ''' applies. Eliminar uses its row count to refuse deleting from an empty list.
    ''' </summary>
    Private dt As New DataTable("Resultado")
    ''' <summary>
    ''' Set only by a successful grid MouseUp and cleared by Limpiar; Eliminar refuses to act while
    ''' it is False.
    ''' </summary>
    Private registroSeleccionado As Boolean
    ''' <summary>
    ''' Cached Color.Name strings that _Closing writes to the XML. These are color names for known
    ''' colors and hex ARGB text for others.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Refresh repaints through OnPaintBackground with the new pair of colors, and the names are
    ''' cached so closing saves the latest choice.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Any exception from building or drawing the brush is swallowed, so painting never raises, and
    ''' the brush is disposed in Finally on every path.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LGBrush As Brush = Nothing
        Try
            LGBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LGBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not LGBrush Is Nothing Then LGBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to the client rectangle, so any resize needs a full repaint.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Loads ElriVo.xml from the executing assembly's folder and scans configuration/Usuario for
    ''' "add" entries keyed by the form's Name. For a form named ProduccionGraseriaConfig, key
    ''' "ProduccionGraseriaConfig" with value "1" maximizes it and any other value restores it. Keys
    ''' "ProduccionGraseriaConfigColor1" and "...Color2" set the two gradient colors through
    ''' Funcion.AColor. There is no error handling, so a missing file, section or attribute raises
    ''' here.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As System.Reflection.Assembly
        Dim direccion As String
        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        direccion = Ensamblado.Location
        Dim Camino As String = direccion
        Camino = System.IO.Path.GetDirectoryName(direccion)
        Dim userConfigFile As New System.IO.FileInfo(Camino & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(userConfigFile.FullName)
        ' Non-"add" children such as comments are skipped by the Name test below.
        For Each itemNode As System.Xml.XmlNode In doc.Item("configuration").Item("Usuario")
            If itemNode.Name = "add" Then
                If itemNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If itemNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else : Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If itemNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(itemNode.Attributes.GetNamedItem("value").Value.ToString)
                    Color1 = TopLeftColor.Color.Name.ToString
                End If
                If itemNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(itemNode.Attributes.GetNamedItem("value").Value.ToString)
                    Color2 = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in reverse. It rewrites the value attribute of the same three keys
    ''' from the current window state and the cached Color1/Color2, then saves the file. Only
    ''' entries already present are updated and no nodes are added, so a key missing from the file
    ''' is never persisted.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Ensamblado As System.Reflection.Assembly
        Dim direccion As String
        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        direccion = Ensamblado.Location
        Dim Camino As String = direccion
        Camino = System.IO.Path.GetDirectoryName(direccion)
        Dim userConfigFile As New System.IO.FileInfo(Camino & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(userConfigFile.FullName)
        For Each itemNode As System.Xml.XmlNode In doc.Item("configuration").Item("Usuario")
            If itemNode.Name = "add" Then
                If itemNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        itemNode.Attributes.GetNamedItem("value").Value = "1"
                    Else : itemNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If itemNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    itemNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If itemNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    itemNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(userConfigFile.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Esc (ASCII 27) closes the form, which triggers
    ''' _Closing and the XML save.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Call Me.Close()
        End If
    End Sub

    Private Sub HabilitarBotones()
        If Me.Tag <> 0 Then
            cmdNuevo.Enabled = False
        Else
            cmdNuevo.Enabled = True
        End If
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
    End Sub

    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
    End Sub

    ''' <summary>
    ''' Resets the selection flag and the visible product fields. The key in TextBox3.Tag is left as
    ''' it is.
    ''' </summary>
    Private Sub Limpiar()
        registroSeleccionado = False
        TextBox3.Text = ""
        Label6.Text = ""
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Runs once from Load. It creates the empty helper tables and sets the captions, where "&amp;"
    ''' marks the access key. A second call would attach Salir to KeyPress twice.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"

        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")

        AddHandler MyBase.KeyPress, AddressOf Salir
    End Sub


    ''' <summary>
    ''' Only clears the input. Whether a save inserts or modifies is decided later in Grabar.
    ''' </summary>
    Public Sub Nuevo()
        Try
            Limpiar()
            TextBox3.Focus()
        Catch ex As Exception
            Principal.Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Changes just the Grabar caption. Grabar still chooses insert or modify through
    ''' ExisteProducto, not through this mode.
    ''' </summary>
    Public Sub Modificar()

        Try
            cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        Catch
            Principal.Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Validates the product, then inserts it when ExisteProducto reports it absent for
    ''' SucCodigo/EmpCodigo, or otherwise calls Modificar. For example, Tag 15 not yet configured
    ''' leads to Insertar(UsuCodigo, EmpCodigo, SucCodigo, 15). Success reloads the grid, clears the
    ''' input and moves dtCodigo's position to its last row. A failed insert reloads the grid and
    ''' keeps the input. A failed modify keeps the input without reloading.
    ''' </summary>
    Public Sub Grabar()
        Dim resultado As Boolean
        If TextBox3.Text.Trim = "" Then
            Principal.Mensaje("Ingrese Sub Producto de Matadero")
            TextBox3.Focus()
        Else
            ' A Tag of 0 means neither validation nor the search resolved a product key for the
            ' typed text.
            If TextBox3.Tag = 0 Then
                Principal.Mensaje("Favor ingresar un producto correcto")
                Exit Sub
            End If
            If Not ProduccionConfig.ExisteProducto(SucCodigo, EmpCodigo, TextBox3.Tag) Then
                resultado = ProduccionConfig.Insertar(UsuCodigo, EmpCodigo, SucCodigo, TextBox3.Tag)
                If resultado Then
                    Principal.Mensaje("Registro guardado correctamente")
                    CargarGrilla()
                Else
                    Principal.Mensaje("Registro no se ha guardado")
                    CargarGrilla()
                    Exit Sub
                End If
            Else
                resultado = ProduccionConfig.Modificar(TextBox3.Tag)
                If resultado Then
                    Principal.Mensaje("Registro Modificado")
                    CargarGrilla()
                Else
                    Principal.Mensaje("Registro No se Modifico")
                    Exit Sub
                End If


            End If
            Limpiar()
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        End If
    End Sub

    Public Sub Cancelar()

        Limpiar()
    End Sub

    ''' <summary>
    ''' Deletes only when the grid has rows, a row was clicked, TextBox3.Tag is non-zero and the
    ''' user answers Yes. A zero Tag returns without any message. On success it resets Me.Tag to 0,
    ''' clears the input and reloads the grid.
    ''' </summary>
    Public Sub Eliminar()
        Dim resultado As Boolean
        If dt.Rows.Count = 0 Then
            Principal.Mensaje("No hay registros para eliminar")
        Else
            If registroSeleccionado Then
                If TextBox3.Tag <> 0 Then
                    If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Eliminar") = MsgBoxResult.Yes Then
                        resultado = ProduccionConfig.Eliminar(TextBox3.Tag)
                        If resultado Then
                            Me.Tag = 0
                            Limpiar()
                            Principal.Mensaje("Registro Eliminado")
                            CargarGrilla()
                        Else
                            Principal.Mensaje("Registro no fue Eliminado")
                        End If
                    End If
                End If
            Else
                Principal.Mensaje("Selecciona una fila para eliminar")
            End If
        End If
    End Sub

    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Order matters: Texto creates the tables and captions first, and CargarGrilla applies the
    ''' grid style before binding data. Configuraciones runs last, so the stored window state and
    ''' colors override the designer defaults.
    ''' </summary>
    Private Sub VentasConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        CargarGrilla()
        Call Principal.AsignarEventos(Me)
        Configuraciones()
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

    Private Sub TextBox3_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.SystemColorsChanged

    End Sub

    ''' <summary>
    ''' Passes the target button, input, description label, table and column names, and EmpCodigo to
    ''' the shared validator, then shows whatever text it returns.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label6, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Swallows any character not in StringCadena, so Enter and "*" reach their branches only if
    ''' StringCadena contains them. Enter moves focus to the first enabled button among Grabar,
    ''' Nuevo and Modificar. "*" opens the PRODUCTOS search, and a non-zero Campo_clave_tablas fills
    ''' the Tag, Text and description from the chosen row.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If cmdGrabar.Enabled Then
                    cmdGrabar.Focus()
                ElseIf cmdNuevo.Enabled Then
                    cmdNuevo.Focus()
                Else : cmdModificar.Focus()
                End If

            End If

            If KeyAscii = 42 Then 'asterisco.
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", _
                            "Buscar Productos", , , , _
                            "CODIGOORIGINAL", "Código Original", _
                            "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label6.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        ' Zeroing KeyAscii does not change e.KeyChar, so Handled is what actually suppresses the
        ' character.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Style first, then data, so the "Resultado" mapping is in place when the new table is bound.
    ''' </summary>
    Private Sub CargarGrilla()
        DGStyle()
        dt = ProduccionConfig.CargarDetProductoGraseriaConfig(EmpCodigo)
        DataGridView1.DataSource = dt
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Builds one table style with ID, barcode and product columns at widths 50, 100 and 300.
    ''' Existing styles are cleared first, so repeated reloads do not stack styles.
    ''' </summary>
    Private Sub DGStyle()
        Dim table As New DataGridTableStyle
        table.MappingName = "Resultado"
        table.AlternatingBackColor = Color.LightGray

        Dim col0 As New DataGridTextBoxColumn
        col0.MappingName = "ID"
        col0.HeaderText = "ID"
        col0.Width = 50
        table.GridColumnStyles.Add(col0)

        col0 = New DataGridTextBoxColumn
        col0.MappingName = "CODIGOBARRA"
        col0.HeaderText = "Codigo de Barra"
        col0.Width = 100
        table.GridColumnStyles.Add(col0)

        col0 = New DataGridTextBoxColumn
        col0.MappingName = "PRODUCTO"
        col0.HeaderText = "Producto"
        col0.Width = 300
        table.GridColumnStyles.Add(col0)

        table.SelectionBackColor = Color.PaleGreen
        DataGridView1.TableStyles.Clear()
        DataGridView1.TableStyles.Add(table)
        DataGridView1.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Hit-tests the click and copies grid columns 1 and 2 (barcode and product) into TextBox3 and
    ''' Label6. Any exception is swallowed, and because the flag is set last, a failed click leaves
    ''' registroSeleccionado at its previous value.
    ''' </summary>
    Private Sub DataGridView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y)
            TextBox3.Text = DataGridView1.Item(hti.Row, 1)
            Label6.Text = DataGridView1.Item(hti.Row, 2)
            DataGridView1.Select(hti.Row)
            TextBox3.Focus()
            registroSeleccionado = True
        Catch
        Finally
        End Try
    End Sub

    Private Sub DataGridView1_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles DataGridView1.Navigate

    End Sub
End Class
End Namespace
