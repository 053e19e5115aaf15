' Maintains the current company's price-priority records (code, number, description and order) in
' a Windows Forms screen with a gradient background. On load, the form styles its controls and
' reads its window state and two gradient colors from ElriVo.xml. It then fills ds with the
' company's list of codes. The navigation buttons move the BindingContext position over ds, and
' each move re-queries that code's detail row into DsMover through AsignarDataBinds. Nuevo and
' Modificar put the buttons into edit mode and set the upper bound prioridad, which the order
' check uses. Grabar and Cancelar choose between insert and update by the caption of cmdGrabar,
' return to browse mode and raise CargarDatos so the list reloads. Closing writes the window state
' and colors back to the XML file.
Imports SentPrecioPrioridad
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Data.SqlClient

Namespace stock
Partial Public Class PrecioPrioridad
    Private max As New Funcion.Funcion
    Private sentFecha As New Funcion.Funcion
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Search result holder: set to "0" before a lookup and to the chosen code when buscar_tabla's
    ''' dialog returns OK.
    ''' </summary>
    Private campo_clave_tablas As String
    ''' <summary>
    ''' Gateway for the record reads and writes in this form: list, detail, next order, insert,
    ''' update and delete.
    ''' </summary>
    Private sentPrioridad As New SentPrecioPrioridad.PrecioPrioridad
    Private conectar As New Funcion.Funcion
    Private cnn As New SqlConnection
    Private ann As New Funcion.Sistema
    ''' <summary>
    ''' Lazy-reload flag. VerificarDatos refetches ds only while it is True and then clears it.
    ''' Grabar, Cancelar and Eliminar set it again so the next load or navigation sees fresh data.
    ''' It starts True so the first load fetches.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' List of codes, with column CODPrioridad in table "Table", that the navigation buttons move
    ''' through via BindingContext.
    ''' </summary>
    Private ds As DataSet = New DataSet
    ''' <summary>
    ''' Detail row for the code currently shown. It is replaced on every navigation or search, and
    ''' TextBox2 to TextBox4 are bound to it.
    ''' </summary>
    Private DsMover As DataSet = New DataSet
    ''' <summary>
    ''' Names of the two gradient colors, filled only by ColorChanged and written to ElriVo.xml on
    ''' closing.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Set to 1 by Limpiar and to 0 by Nuevo right after it.
    ''' </summary>
    Dim estado As Integer = 0
    ''' <summary>
    ''' Upper bound for the order in TextBox4_Validated. Nuevo sets it to the next order from
    ''' NuevoRegistro, and Modificar sets it to that value minus one.
    ''' </summary>
    Dim prioridad As Integer = 0

    ''' <summary>
    ''' Both color pickers share this handler. The refresh repaints the gradient, and Color.Name
    ''' gives the text that Configuraciones later turns back into a color with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
      ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, _
       TopLeftColor.ColorChanged
        'Forzamos al dibujado del fondo por si las moscas
        Me.Refresh()
        'Sacamos los nombres de los colores que tenemos actualmente para guardar
        'en la base de datos
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    '-----------------------------------------------------
    ' Forzamos la redefinicion del "pintado" del fondo de 
    ' nuestro formulario
    Protected Overrides Sub OnPaintBackground(ByVal e As _
       System.Windows.Forms.PaintEventArgs)

        ' Declared outside the Try so Finally can release the brush even if filling fails.
        ' LinearGradientBrush throws for a zero-size rectangle, such as a minimized form, and the
        ' empty Catch keeps that from escaping the paint.
        Dim myBrush As Brush = Nothing
        Try
            'Creamos el Brush o "pincel" degradado para pintar el fondo
            myBrush = New _
               Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                                             TopLeftColor.Color, _
                                             BottomRightColor.Color, _
                     Drawing2D.LinearGradientMode.ForwardDiagonal)

            'Rellenamos el rectangulo de fondo
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)

        Catch
        Finally
            'Liberamos el pincel
            If myBrush IsNot Nothing Then myBrush.Dispose()
        End Try

    End Sub

    '------------------------------------------------------
    ' Si redimensionamos el formulario refrescamos para 
    ' redibujar el fondo con el nuevo tamaño
    Private Sub PrecioPrioridad_Resize(ByVal sender As Object, _
       ByVal e As System.EventArgs) Handles MyBase.Resize

        ' The gradient spans ClientRectangle diagonally, so a new size needs a full repaint rather
        ' than painting only the exposed strip.
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly. The file must exist and every add entry
    ''' under configuration/Usuario must carry key and value attributes, or Load or attribute access
    ''' raises.
    ''' </summary>
    Public Sub Configuraciones()
        Dim a As Assembly = Assembly.GetExecutingAssembly
        Dim ruta As String = a.Location
        Dim x, DirectorioAplicacion As String
        x = ruta
        ' The settings file is looked up beside the running assembly, not in the current
        ' directory.
        DirectorioAplicacion = System.IO.Path.GetDirectoryName(ruta)
        Dim Archivo As New System.IO.FileInfo(DirectorioAplicacion + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(Archivo.FullName)
        ' Only "add" children of configuration/Usuario are read; other nodes such as comments are
        ' skipped by the Name test.
        For Each itm As XmlNode In doc.Item("configuration").Item("Usuario")
            If itm.Name = "add" Then
                'TIPO DE PANTALLA
                If itm.Attributes.GetNamedItem("key").Value = "PrecioPrioridad" Then
                    ' Only the text "1" maximizes the form; any other value gives a normal window.
                    If itm.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                'COLOR1
                If itm.Attributes.GetNamedItem("key").Value = "PrecioPrioridadColor1" Then
                    TopLeftColor.Color = Color.FromName(itm.Attributes.GetNamedItem("value").Value.ToString)
                End If
                'COLOR2
                If itm.Attributes.GetNamedItem("key").Value = "PrecioPrioridadColor2" Then
                    BottomRightColor.Color = Color.FromName(itm.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
        Dim ua As String
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: it rewrites the same three keys in the loaded document and saves
    ''' it. Other entries keep their values because the whole file is reloaded and written back.
    ''' Escape pressed through Salir also ends here.
    ''' </summary>
    Private Sub PrecioPrioridad_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim a As Assembly = Assembly.GetExecutingAssembly
        Dim ruta As String = a.Location
        Dim x, DirectorioAplicacion As String
        x = ruta
        DirectorioAplicacion = System.IO.Path.GetDirectoryName(ruta)
        Dim Archivo As New System.IO.FileInfo(DirectorioAplicacion + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(Archivo.FullName)
        For Each itm As XmlNode In doc.Item("configuration").Item("Usuario")
            If itm.Name = "add" Then
                'TIPO DE PANTALLA
                If itm.Attributes.GetNamedItem("key").Value = "PrecioPrioridad" Then
                    ' A minimized form is saved as "0", so it reopens as a normal window.
                    If Me.WindowState = FormWindowState.Maximized Then
                        itm.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        itm.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                'COLOR1
                If itm.Attributes.GetNamedItem("key").Value = "PrecioPrioridadColor1" Then
                    itm.Attributes.GetNamedItem("value").Value = color1
                End If
                'COLOR2
                If itm.Attributes.GetNamedItem("key").Value = "PrecioPrioridadColor2" Then
                    itm.Attributes.GetNamedItem("value").Value = color2
                End If


            End If
        Next
        doc.Save(Archivo.FullName)
        Dim ua As String
    End Sub
    ''' <summary>
    ''' Styles and hooks only the direct children of elControl, because the loop does not descend
    ''' into containers. Matching is by exact runtime type name, so a derived control is styled only
    ''' if its own name is listed. Sizes are the TAMANO settings plus 0.25 points; for example, a
    ''' TAMANO1 of 8 gives 8.25 pt. Colors split each CONCOLOR value into red, green and blue
    ''' through mifuncion.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim mifuncion As New Funcion.Funcion

        Dim tamanio1 As Single = TAMANO1 + 0.25
        Dim tamanio2 As Single = TAMANO2 + 0.25
        Dim tamanio3 As Single = TAMANO3 + 0.25
        Dim tamanio4 As Single = TAMANO4 + 0.25
        Dim x As Control
        For Each x In elControl.Controls

            ' Every direct child gets Salir, so Escape closes the form from whichever of them has
            ' focus.
            AddHandler x.KeyPress, AddressOf Salir

            If x.GetType.Name = "TextBox" Or x.GetType.Name = "RadioButton" Or x.GetType.Name = "TxtConta" Or x.GetType.Name = "ComboBox" Then

                x.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanio1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(mifuncion.ColorRed(CONCOLOR1), mifuncion.ColorGreen(CONCOLOR1), mifuncion.ColorBlue(CONCOLOR1))

            End If
            If x.GetType.Name = "Label" Or x.GetType.Name = "GroupBox" Then

                x.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanio2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(mifuncion.ColorRed(CONCOLOR2), mifuncion.ColorGreen(CONCOLOR2), mifuncion.ColorBlue(CONCOLOR2))

            End If

            ' Check boxes use the first size but the fourth color; buttons use the third size and
            ' third color.
            If x.GetType.Name = "CheckBox" Then
                x.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanio1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(mifuncion.ColorRed(CONCOLOR4), mifuncion.ColorGreen(CONCOLOR4), mifuncion.ColorBlue(CONCOLOR4))
            End If
            If x.GetType.Name = "Button" Then
                x.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanio3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(mifuncion.ColorRed(CONCOLOR3), mifuncion.ColorGreen(CONCOLOR3), mifuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim a As Short

        a = Asc(e.KeyChar)
        ' Character 27 is Escape.
        If a = 27 Then
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Browse mode. The same ten buttons are toggled as in DeshabilitarBotones, each to the
    ''' opposite value. cmdGrabar.Enabled therefore tells other handlers whether an edit is in
    ''' progress.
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
    ''' Edit mode: only Grabar and Cancelar stay usable, so navigation cannot move the bound rows
    ''' during an edit.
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
    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' "0" means "nothing to say", which lets TextBox2_Validated pass the validator's result
        ' straight in.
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
    ''' Replaces ds with a new DataSet when a reload is due. A new data source gets its own
    ''' BindingContext entry starting at position 0, so after a reload the form shows the first row
    ''' unless the caller moves it.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then
            ds.Clear()
            ds = sentPrioridad.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Blanks the entry boxes and hides TextBox1, which holds the code, and TextBox5, which holds
    ''' the previous order. Bindings are not removed here.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox2.Tag = ""
        TextBox3.Tag = ""
        TextBox4.Tag = 0
        TextBox5.Tag = 0
        TextBox1.Visible = False
        TextBox5.Visible = False
        ' TextBox5 ends as "0" rather than empty because it is passed to Insertar as the previous
        ' order.
        TextBox5.Text = 0
        estado = 1
    End Sub
    ''' <summary>
    ''' The &amp; marks the Alt access key. Grabar and TextBox4_Validated compare cmdGrabar's
    ''' caption against "&amp;Grabar", so that caption doubles as the insert/update switch.
    ''' </summary>
    Sub texto()
        Label1.Text = "Código"
        Label2.Text = "Descripcion"
        Label3.Text = "Orden"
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

    End Sub
    ''' <summary>
    ''' Styling runs first, then captions and blank fields. Configuraciones applies the saved window
    ''' and colors, and VerificarDatos loads and binds the first record because CargarDatos starts
    ''' True.
    ''' </summary>
    Private Sub PrecioPrioridad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        texto()
        Limpiar()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()

        cmdNuevo.Focus()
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

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        buscar()

    End Sub


    Sub Nuevo()

        Try
            ' Bindings are dropped first so the blanks and the new order written below do not flow
            ' back into ds or DsMover.
            TextBox1.DataBindings.Clear()
            TextBox2.DataBindings.Clear()
            TextBox3.DataBindings.Clear()
            TextBox4.DataBindings.Clear()

            Limpiar()
            DeshabilitarBotones()
            estado = 0

            ' The next free order becomes the default and the limit. For example, if NuevoRegistro
            ' returns 6, the box shows 6, prioridad is 6 and an order of 7 is refused on
            ' validation.
            TextBox4.Text = sentPrioridad.NuevoRegistro(EmpCodigo)


            TextBox4.Tag = TextBox4.Text
            TextBox5.Text = TextBox4.Tag
            prioridad = TextBox4.Tag


            TextBox2.Focus()

        Catch
            Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try
    End Sub

    Sub Modificar()

        Try
            ' The number cannot change during an edit, and the "Grabar Mod." caption sends Grabar
            ' down the update path.
            TextBox2.ReadOnly = True
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
            ' Existing records can use orders only up to the current highest, one below the next
            ' free order; for example, a NuevoRegistro of 6 allows 1 to 5.
            prioridad = sentPrioridad.NuevoRegistro(EmpCodigo) - 1

        Catch
            Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try
    End Sub

    Private Sub Grabar()
        ' Checks the number, then the description, then the order. Each failure focuses the field
        ' and exits while still in edit mode. Val of non-numeric text is 0, so letters in the
        ' order are refused as well.
        If TextBox2.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un Codigo")
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox3.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una Descripcion")
            TextBox3.Focus()
            Exit Sub
        End If

        If Val(TextBox4.Text) = 0 Then
            Mensaje("Ingrese un orden mayor a Cero")
            TextBox4.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then

            ' Insert path: 0 goes in the first argument, and the returned code lands in TextBox1.
            ' A value above zero counts as saved. The caption is unchanged on this path, so the
            ' update block below does not also run.
            TextBox1.Text = sentPrioridad.Insertar(0, CInt(UsuCodigo), EmpCodigo, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text)
            If TextBox1.Text > 0 Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Limpiar()
            End If

        End If

        If cmdGrabar.Text = "&Grabar Mod." Then

            ' Update path: the shown code in TextBox1 identifies the row, and TextBox5 carries the
            ' order the record had when it was loaded.
            If sentPrioridad.Modificar(TextBox1.Text, CInt(UsuCodigo), TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro no se ha modificado")
            End If

        End If

        TextBox2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()

        CargarDatos = True

        ' After an update, only the caption is restored, and the list reloads on the next
        ' navigation. After an insert, the list reloads at once and moves to its last row before
        ' rebinding.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
            AsignarDataBinds(ds)

        End If
        Dim ua As Integer
    End Sub


    ''' <summary>
    ''' Same exit as Grabar without saving. A cancelled new record reloads the list, which shows the
    ''' first row, while a cancelled modification only restores the caption.
    ''' </summary>
    Sub Cancelar()
        TextBox2.ReadOnly = False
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


    Sub Eliminar()

        ' Only runs when a code is shown; Val of an empty box is 0.
        If Val(TextBox1.Text) <> 0 Then
            Dim fMensaje As New frmMensaje
            Dim resultadomsgbox As Integer
            fMensaje.lblMensaje.Text = "Esta seguro de eliminar " & vbNewLine & " la Prioridad " + TextBox3.Text + "?"
            fMensaje.ShowDialog()
            resultadomsgbox = fMensaje.DialogResult
            fMensaje.Dispose()
            ' vbYes and DialogResult.Yes share the value 6, so the confirmation form's result can
            ' be compared directly.
            If resultadomsgbox = vbYes Then
                If sentPrioridad.Eliminar(TextBox1.Text) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
        cmdNuevo.Focus()
    End Sub
    Sub Siguiente()
        VerificarDatos()
        ' CurrencyManager clamps Position to the list, so Siguiente on the last row stays there.
        ' For example, with 5 rows at position 4, it stays at 4. AsignarDataBinds then refetches
        ' the detail for the resulting code.
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub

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
    ''' The search columns and table are passed to BuscarCodigo through the shared CodigoBus,
    ''' NumCodigoBus, DescripcionBus and NombretablaBus values, so they must be set before
    ''' ShowDialog. On OK, the detail for the chosen code is loaded without moving the ds position.
    ''' </summary>
    Sub buscar()
        Dim fBuscarCodigo As New BuscarCodigo
        Dim cFunciones As New Funcion.Funcion
        campo_clave_tablas = "0"

        CodigoBus = "CODPRIORIDAD"
        NumCodigoBus = "NUMPRIORIDAD"
        DescripcionBus = "DESPRIORIDAD"
        NombretablaBus = "PRECIOPRIORIDAD"

        fBuscarCodigo.Text = "Precio Prioridad"
        fBuscarCodigo.ShowDialog()


        If fBuscarCodigo.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim busqueda As parametros = fBuscarCodigo.ResultadoBusqueda
            TextBox1.Text = busqueda.CodBuscar
            AsignarDataBindsBuscar(CLng(busqueda.CodBuscar))
        End If

        fBuscarCodigo.Dispose()

    End Sub
    ''' <summary>
    ''' General version of buscar: the chosen code is only stored in campo_clave_tablas, which stays
    ''' "0" when the dialog is cancelled.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim fBuscarCodigo As New BuscarCodigo
        Dim cFunciones As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        campo_clave_tablas = "0"
        fBuscarCodigo.Text = nombre_tabla
        fBuscarCodigo.ShowDialog()

        If fBuscarCodigo.DialogResult = System.Windows.Forms.DialogResult.OK Then

            Dim busqueda As parametros = fBuscarCodigo.ResultadoBusqueda
            campo_clave_tablas = busqueda.CodBuscar
        End If
        fBuscarCodigo.Dispose()
    End Sub

    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()

        ' TextBox1 must be bound before the query below, because adding the binding fills it with
        ' the current row's code, and that code selects the detail row.
        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODPrioridad"))
        ' Old bindings were cleared above, so no box still points at the DataSet being replaced.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentPrioridad.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPrioridad"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPrioridad"))
        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.Orden"))
        TextBox1.Text = TextBox1.Text.Trim()
        TextBox2.Text = TextBox2.Text.Trim()
        TextBox3.Text = TextBox3.Text.Trim()
        TextBox4.Text = TextBox4.Text.Trim()
        ' TextBox5 keeps the order as loaded, which is later passed to Insertar or Modificar as
        ' the previous order.
        TextBox5.Text = TextBox4.Text.Trim()

    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but the code comes from the search. TextBox1 keeps its binding and
    ''' gets its text from buscar.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()

        DsMover = sentPrioridad.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPrioridad"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPrioridad"))
        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.Orden"))
        TextBox1.Text = TextBox1.Text.Trim()
        TextBox2.Text = TextBox2.Text.Trim()
        TextBox3.Text = TextBox3.Text.Trim()
        TextBox4.Text = TextBox4.Text.Trim()
        TextBox5.Text = TextBox4.Text.Trim()

    End Sub


    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim a As Short

        a = Asc(e.KeyChar)
        ' Enter moves to the description; character 0 is swallowed.
        If a = 13 Then

            TextBox3.Focus()
        End If
        If a = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim a As Int16

        a = Asc(e.KeyChar)
        If a = 13 Then
            TextBox4.Focus()
        End If
        If a = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim a As Int16
        a = Asc(e.KeyChar)
        Dim Verificar_Letra As Object
        ' Allowed keys are digits, Backspace, Enter and space; anything else is zeroed and
        ' swallowed below. For example, typing "a" gives InStr 0 and e.Handled is set.
        Verificar_Letra = "0123456789" + Chr(8) + ControlChars.Cr + " "
        If InStr(Verificar_Letra, Chr(a)) = 0 Then
            a = 0
        Else
            ' Enter goes to Grabar while editing, and otherwise back to Nuevo.
            If a = 13 Then
                If cmdGrabar.Enabled = True Then
                    cmdGrabar.Focus()
                Else
                    cmdNuevo.Focus()
                End If
            End If
        End If
        If a = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' Up and Down cycle through the three boxes and wrap around: Up from TextBox2 goes to
        ' TextBox4, and Down from TextBox4 goes to TextBox2.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Passes the Grabar button, both boxes, the column and table names and the company to the
        ' shared validator, and shows whatever text it returns unless that text is "0".
        Mensaje(sentFuncion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox2, Me.TextBox3, "CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' Checks only in edit mode. The order must be nonzero and no greater than prioridad. For a
        ' new record, a value that is too high is reset to prioridad, for example 9 becomes 6; in
        ' modify mode the user is only warned and refocused.
        If Me.cmdGrabar.Enabled = True Then
            If Val(TextBox4.Text) = 0 Then
                Mensaje("Debe ingresar un orden mayor a 0 !!!")
                TextBox4.Focus()
                Exit Sub
            End If
            If Me.cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text > Val(prioridad) Then
                    Mensaje("Orden fuera de rango!!!")
                    TextBox4.Text = prioridad
                    TextBox4.Text = prioridad
                    TextBox4.Focus()
                End If
            Else
                If TextBox4.Text > prioridad Then
                    Mensaje("Orden fuera de rango!!!")
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformePrecioPrioridad()

    End Sub


    ''' <summary>
    ''' Each call opens a new, non-modal, maximized Crystal Reports viewer whose report is filled
    ''' from informe.InfPrecioPrioridad, with the group tree hidden.
    ''' </summary>
    Public Sub InformePrecioPrioridad()
        Ver = New VerInformes
        reporte = New infPrecioPrioridad
        reporte.SetDataSource(informe.InfPrecioPrioridad)
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace
