' Maintains yearly sales comparison records for each branch, with one amount per month, and lets
' the user browse, add, modify, delete, search and print them. A list of record keys for the
' company is loaded into dtCodigo once and reloaded only when CargarDatos is set. A BindingContext
' position over that list picks the current key. AsignarDataBinds then fetches that record's
' detail and copies it into the text boxes. The caption of cmdGrabar doubles as the insert/modify
' mode flag, shared by Modificar, Grabar and Cancelar. Window state and gradient colours are read
' from ElriVo.xml on load and written back on closing.
Imports System.IO
Imports System.Xml
Namespace Stock
Partial Public Class ComparatVenta
    ''' <summary>
    ''' Data access object behind every insert, modify, delete and list query on this form.
    ''' </summary>
    Dim SentComparativo As New SentComparativoVentas.ComparativoVentas

    ''' <summary>
    ''' When True, the next VerificarDatos call reloads the key list. It starts True so the first
    ''' load fetches data, and Grabar, Cancelar and Eliminar set it again after changing data.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of record keys (column CODCOMPARATIVO) for the current company; the BindingContext
    ''' position over this table is the navigation cursor.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail row(s) of the current record, refetched on every AsignarDataBinds or
    ''' AsignarDataBindsBuscar call.
    ''' </summary>
    Dim dtDescripcion As DataTable
    Dim dtZona As DataTable
    ''' <summary>
    ''' Report sort choice passed to informe.infSucursal: 0 by default, 1 when the user enters "2"
    ''' after right-clicking the report button.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' Last colour names picked in the two colour controls; _Closing writes these back to
    ''' ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Repaints so the background gradient picks up the new colours, then records their names for
    ''' saving on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient between the two chosen colours.
    ''' LinearGradientBrush throws on a zero-width or zero-height rectangle, as when the form is
    ''' minimised. The empty Catch lets painting skip that case without failing, and Finally
    ''' disposes the brush whether or not painting succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim MyBrush As Drawing.Brush = Nothing
        Try
            MyBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(MyBrush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If MyBrush IsNot Nothing Then MyBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to the client rectangle, so every resize needs a full repaint;
    ''' otherwise the old gradient would stay stretched or cut off.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Restores window state and colours from ElriVo.xml beside the running assembly. Entries are
    ''' "add" nodes under configuration/Usuario, keyed by the form name and by the form name plus
    ''' "Color1" or "Color2". A missing file or section throws and stops the load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Directorio As String
        Dim archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strName As String = archivo.Location
        Directorio = strName
        Directorio = Path.GetDirectoryName(strName)
        Dim ArchivoInfo As New FileInfo(Directorio & "\" & "ElriVo.xml")

        Dim Xmldoc As New XmlDocument()
        Dim nodo As Xml.XmlNode

        Xmldoc.Load(ArchivoInfo.FullName)

        ' Throws NullReferenceException if either element is missing. Configuraciones runs from
        ' _Load, so the form then fails to load.
        Dim Config As XmlNode = Xmldoc("configuration")("Usuario")

        For Each nodo In Config
            If nodo.Name = "add" Then
                ' The plain form name holds the window state: "1" means maximised, and any other
                ' value means normal.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Colour values are stored as names and turned back into colours with
                    ' Color.FromName.
                    TopLeftColor.Color = Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: reloads ElriVo.xml, updates the same three "add" entries in place
    ''' and saves the file. Only entries that already exist are updated; no new nodes are created,
    ''' so a key missing from the file stays missing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Directorio As String
        Dim archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strName As String = archivo.Location
        Directorio = strName
        Directorio = Path.GetDirectoryName(strName)
        Dim ArchivoInfo As New FileInfo(Directorio & "\" & "ElriVo.xml")

        Dim Xmldoc As New XmlDocument()
        Dim nodo As Xml.XmlNode
        Xmldoc.Load(ArchivoInfo.FullName)

        Dim Config As XmlNode = Xmldoc("configuration")("Usuario")

        For Each nodo In Config
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stores "1" only for Maximized; Normal and Minimized both store "0", which
                    ' Configuraciones restores as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        Xmldoc.Save(ArchivoInfo.FullName)

    End Sub

    ''' <summary>
    ''' Closes the form when Escape (character 27) is typed. Texto attaches it to the form's
    ''' KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
#Region "Botones"
    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete, search and report are on; save and cancel are
    ''' off. DeshabilitarBotones sets the exact opposite, so the two must be kept in step when a
    ''' button is added.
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
#End Region

    ''' <summary>
    ''' Reloads the key list only when CargarDatos is set, then shows the current record and clears
    ''' the flag. Later navigation calls reuse the cached list. Texto must have run first, because
    ''' dtCodigo.Rows.Clear needs a table object.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentComparativo.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Blanks every input. A Tag of 0 on TextBox1 marks that no branch/record key is selected, and
    ''' Grabar passes that Tag to Insertar.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0 : TextBox1.Text = "" : TextBox2.Text = "" : TextBox4.Text = ""
        TxtMoneda32.Text = "" : TxtMoneda1.Text = "" : TxtMoneda2.Text = "" : TxtMoneda3.Text = ""
        TxtMoneda4.Text = "" : TxtMoneda5.Text = "" : TxtMoneda6.Text = "" : TxtMoneda7.Text = ""
        TxtMoneda8.Text = "" : TxtMoneda9.Text = "" : TxtMoneda10.Text = "" : TxtMoneda11.Text = ""
    End Sub
    ''' <summary>
    ''' Creates empty DataTables so the first Rows.Clear calls in VerificarDatos and
    ''' AsignarDataBinds find an object rather than Nothing. Also sets captions and tooltips, sets
    ''' the shared CANDECIMALESCANTIDAD to 2 decimals for all twelve month boxes, and attaches the
    ''' Escape handler.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtZona = New DataTable("ZONA")

        Label1.Text = "Sucursal"
        Label2.Text = "Descripción"
        Label4.Text = "Año"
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

        CANDECIMALESCANTIDAD = 2
        TxtMoneda8.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda32.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda5.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda6.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda7.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda9.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda10.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda11.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Order matters: Texto creates the tables used by VerificarDatos, and Configuraciones sets
    ''' colours before the first paint of the loaded data. VerificarDatos comes last so records are
    ''' shown only after the buttons are in browse mode.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

#Region "Botones"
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
        infSucursal()
    End Sub
#End Region
#Region "Principales"
    ''' <summary>
    ''' Enters insert mode: cmdGrabar keeps its "&amp;Grabar" caption, which Grabar reads as insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Enters modify mode. TextBox1 becomes read-only so the branch of an existing record cannot
    ''' change, and the "&amp;Grabar Mod." caption tells Grabar and Cancelar which mode is active.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Saves the current inputs. Insert or modify is chosen by cmdGrabar's caption. Both calls
    ''' receive the same 18 arguments: key, branch number, description, year, the twelve month
    ''' amounts in January-to-December order (TxtMoneda32 holds January), company and user. On a
    ''' failed save it exits while still in edit mode, so the user can correct and retry.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código", Nothing)
            TextBox1.Focus()
            Exit Sub
        End If

        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción", Nothing)
            TextBox2.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            If SentComparativo.Insertar(TextBox1.Tag, TextBox1.Text, TextBox2.Text, TextBox4.Text, TxtMoneda32.Text, TxtMoneda1.Text, TxtMoneda2.Text, TxtMoneda3.Text, TxtMoneda4.Text, TxtMoneda5.Text, TxtMoneda6.Text, TxtMoneda7.Text, TxtMoneda8.Text, TxtMoneda9.Text, TxtMoneda10.Text, TxtMoneda11.Text, EmpCodigo, UsuCodigo) Then
                Mensaje("Registro guardado correctamente", Nothing)
            Else
                Mensaje("El registro no se ha guardado", Nothing)
                Exit Sub
            End If
        Else
            If SentComparativo.Modificar(TextBox1.Tag, TextBox1.Text, TextBox2.Text, TextBox4.Text, TxtMoneda32.Text, TxtMoneda1.Text, TxtMoneda2.Text, TxtMoneda3.Text, TxtMoneda4.Text, TxtMoneda5.Text, TxtMoneda6.Text, TxtMoneda7.Text, TxtMoneda8.Text, TxtMoneda9.Text, TxtMoneda10.Text, TxtMoneda11.Text, EmpCodigo, UsuCodigo) Then
                Mensaje("Registro Modificado", Nothing)
            Else
                Mensaje("Registro No se Modifico", Nothing)
                Exit Sub
            End If
        End If

        ' Returns to browse mode and marks the cached key list as stale.
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' After a modify, only the caption is restored and the edited values stay on screen. After
        ' an insert, the form reloads and jumps to the last row. For example, with 5 keys after
        ' reload the position becomes 5 - 1 = 4. AsignarDataBinds runs again because
        ' VerificarDatos already showed the record at the old position.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If

    End Sub
    ''' <summary>
    ''' Leaves edit mode without saving. In modify mode nothing is reloaded, so the displayed text
    ''' stays as typed. In insert mode the form is cleared and the list reloaded, which shows the
    ''' current record again.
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
    ''' Deletes only after the confirmation dialog returns Yes. On success the inputs are cleared
    ''' and the key list reloaded, so the form shows the record now at the saved position.
    ''' </summary>
    Private Sub Eliminar()
        Dim f As New frmMensaje
        f.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
        f.ShowDialog()

        If f.DialogResult = Windows.Forms.DialogResult.Yes Then
            If SentComparativo.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado", Nothing)
            Else
                Mensaje("Registro no fue Eliminado", Nothing)
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation step first makes sure the key list is loaded, then moves the CurrencyManager
    ''' position, then redisplays. The CurrencyManager clamps the position to 0..Count-1, so
    ''' Anterior at row 0 stays at 0 and Siguiente on the last row stays there.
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
    ''' Opens the shared lookup over COMPARATIVOANUAL filtered by company. The picked key comes back
    ''' in the global Campo_clave_tablas, where 0 means nothing was chosen. The found record is
    ''' shown directly by key and the navigation position in dtCodigo is left unchanged.
    ''' </summary>
    Private Sub Buscar()

        Buscar_Tabla("COMPARATIVOANUAL", "ANIO", "CODCOMPARATIVO", "SUCURSAL", "Buscar Sucursal", "CODEMPRESA = ", "", "", "ISNULL(RTRIM(ANIO),' ')", "Año", "", "", "", "", "", "", "", "500")
        If Campo_clave_tablas = 0 Then Exit Sub
        TextBox1.Tag = Campo_clave_tablas
        AsignarDataBindsBuscar(Campo_clave_tablas)
    End Sub
#End Region

#Region "Procesos"
    ''' <summary>
    ''' Removes every binding from the form and the inputs. This lets the next Add calls succeed,
    ''' since binding the same property twice throws, and leaves the controls holding plain values
    ''' afterwards.
    ''' </summary>
    Private Sub LimpiarDatabinds()

        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TxtMoneda32.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Shows the record at the current navigation position in three stages. First the Tag binding
    ''' copies CODCOMPARATIVO of the current dtCodigo row into TextBox1.Tag. That key fetches the
    ''' detail into dtDescripcion. Binding each Text then pushes the detail row's values into the
    ''' controls.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCOMPARATIVO"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentComparativo.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "ANIO"))
        TxtMoneda32.DataBindings.Add(New Binding("Text", dtDescripcion, "ENERO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "FEBRERO"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "MARZO"))
        TxtMoneda3.DataBindings.Add(New Binding("Text", dtDescripcion, "ABRIL"))
        TxtMoneda4.DataBindings.Add(New Binding("Text", dtDescripcion, "MAYO"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "JUNIO"))
        TxtMoneda6.DataBindings.Add(New Binding("Text", dtDescripcion, "JULIO"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "AGOSTO"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "SEPTIEMBRE"))
        TxtMoneda9.DataBindings.Add(New Binding("Text", dtDescripcion, "OCTUBRE"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "NOVIEMBRE"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "DICIEMBRE"))
        ' Dropping the bindings again leaves the copied values as plain text. Typing in the boxes
        ' therefore does not write into dtDescripcion, and the values reach the database only
        ' through Grabar.
        LimpiarDatabinds()
        ' Each month box's own text is passed to its TextoSQL method after the values are copied
        ' in.
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
    End Sub
    ''' <summary>
    ''' Same display steps as AsignarDataBinds, but the key comes from a search rather than from the
    ''' navigation position. TextBox1 shows the SUCURSAL column here, while the navigation path
    ''' shows NUMSUCURSAL.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        TextBox1.Tag = parametro

        dtDescripcion.Clear()
        dtDescripcion = SentComparativo.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "SUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "ANIO"))
        TxtMoneda32.DataBindings.Add(New Binding("Text", dtDescripcion, "ENERO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "FEBRERO"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "MARZO"))
        TxtMoneda3.DataBindings.Add(New Binding("Text", dtDescripcion, "ABRIL"))
        TxtMoneda4.DataBindings.Add(New Binding("Text", dtDescripcion, "MAYO"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "JUNIO"))
        TxtMoneda6.DataBindings.Add(New Binding("Text", dtDescripcion, "JULIO"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "AGOSTO"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "SEPTIEMBRE"))
        TxtMoneda9.DataBindings.Add(New Binding("Text", dtDescripcion, "OCTUBRE"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "NOVIEMBRE"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "DICIEMBRE"))
        LimpiarDatabinds()
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
    End Sub

    ''' <summary>
    ''' Characters not found in the shared StringCadena filter are swallowed. Enter moves to the
    ''' description. "*" (character 42) opens the branch lookup, but only while TextBox2 is
    ''' editable.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
            If KeyAscii = 42 And TextBox2.ReadOnly = False Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar SUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")
                ' An empty lookup result clears the key, number and description. Otherwise the
                ' number and description are read from SUCURSAL by the chosen key, within the
                ' current company.
                If Campo_clave_tablas = 0 Then
                    TextBox1.Tag = 0 : TextBox1.Text = "" : TextBox2.Text = ""
                Else
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                    TextBox2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                End If
                ' Marks "*" as handled so it is not typed into the box.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub FlatComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Opens the branch report in a maximised viewer with the group tree hidden. The report data is
    ''' ordered by the current tipo value.
    ''' </summary>
    Private Sub infSucursal()
        Ver = New VerInformes
        reporte = New Reportes.infSucursal
        reporte.SetDataSource(informe.infSucursal(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub


    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Right-click on the report button asks for the sort order. Only the answer "2" selects tipo
    ''' 1; "1", any other text, or an empty string from Cancel all select 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim respuesta As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If respuesta = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Year input accepts only digits, "*", Enter and Backspace. Enter moves to January. "*" fills
    ''' in the current year and is marked handled so the asterisk itself is not typed. Any other key
    ''' becomes 0 and is suppressed.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim xValid As Object

        xValid = "0123456789*" & vbCr & vbBack

        If InStr(xValid, e.KeyChar) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then
            TxtMoneda32.Focus()
        End If
        If KeyAscii = 42 Then
            TextBox4.Text = Now.Year
            Mensaje("Año Actual", Nothing)
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub ComparatVenta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated

    End Sub

    Private Sub TxtMoneda32_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda32.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    ''' <summary>
    ''' Enter walks through the month boxes in calendar order: TxtMoneda32 (January), then
    ''' TxtMoneda1 to TxtMoneda11 (February to December), and finally the save button.
    ''' </summary>
    Private Sub TxtMoneda32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda5.Focus()
        End If
    End Sub

    Private Sub TxtMoneda6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda6.Focus()
        End If
    End Sub

    Private Sub TxtMoneda7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda7.TextChanged

    End Sub

    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda7.Focus()
        End If
    End Sub

    Private Sub TxtMoneda8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda8.TextChanged

    End Sub

    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda8.Focus()
        End If
    End Sub

    Private Sub TxtMoneda9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda9.TextChanged

    End Sub

    Private Sub TxtMoneda8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda9.Focus()
        End If
    End Sub

    Private Sub TxtMoneda10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.TextChanged

    End Sub

    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda10.Focus()
        End If
    End Sub

    Private Sub TxtMoneda11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda11.TextChanged

    End Sub

    Private Sub TxtMoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on December moves straight to the save button.
    ''' </summary>
    Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Warns and returns focus to the year when a COMPARATIVOANUAL row already exists for the same
    ''' branch text and year in this company, meaning a count greater than 0.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If funcion.Validar_Tabla_Doble("SUCURSAL", "ANIO", "COMPARATIVOANUAL", TextBox1.Text, TextBox4.Text, EmpCodigo) > 0 Then
            Mensaje("Verifique... Año y Sucursal ya Existen", Nothing)
            TextBox4.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Checks the typed branch code against SUCURSAL through the shared helper. The helper receives
    ''' the save button and both text boxes, and its result message is shown through WinPopup1.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_dgtabla_dependiente(cmdGrabar, TextBox1, TextBox2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
    End Sub

#End Region
End Class
End Namespace
