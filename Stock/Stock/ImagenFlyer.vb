' Maintains the flyer image records of the current company (EmpCodigo) on a Windows form, with
' browsing, searching, inserting, modifying and deleting done through SentImagenFlyer. A short
' list of codes (ds) is navigated with the form's BindingContext. Each move fetches the full
' record into DsMover, binds the fields to it and then unbinds them at once, so the controls keep
' copies that edits never write back. HabilitarBotones and DeshabilitarBotones switch between
' browse and edit mode, and the caption of cmdGrabar tells Grabar whether to insert or modify.
' CargarDatos makes VerificarDatos refetch the list only after a save, delete or cancel, while the
' window state and gradient colours are read from ElriVo.xml on load and written back on close.
Option Compare Text

Imports System.IO
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports Funcion

Namespace stock
Partial Friend Class ImagenFlyer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Helper whose routines crear_validated_codigo, Validar_Tabla and
    ''' validacion_codigo_tabla_dependiente check the code and proveedor fields; their string
    ''' results go straight to Mensaje.
    ''' </summary>
    Private ReadOnly sentFuncion As New Funcion.Funcion()
    ''' <summary>
    ''' Data access for the flyer image table. DsRecorrerCodigo fills the navigation list and
    ''' DsRecorrerDescripcion fetches one record by code. Insertar, Modificar and Eliminar report
    ''' success as a Boolean.
    ''' </summary>
    Private ReadOnly SentImagenFlyer As New SentImagenFlyer.ImagenFlyer()
    Private ReadOnly sentprecioventa As New SentPrecioVenta.PrecioVenta
    Dim SentParametros As New SentParametros.ConParametros
    Dim VerPaginas As Integer = 0
    Dim conectar As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' Reload flag for VerificarDatos. When it is True, the next call refetches ds and then sets
    ''' the flag back to False. Load, Grabar, cancelar and eliminar set it so the list reflects
    ''' inserts and deletions.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Navigation list with one row per record in table "Table". Only its CODIMAGEN column is ever
    ''' bound, and the BindingContext position over it selects the current record.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds the single record being shown and is refetched by code on every move. Controls are
    ''' bound to it only long enough to copy its values.
    ''' </summary>
    Dim DsMover As New DataSet


    Dim CodFamilia, CodLinea, CodRubro, CodMedida, CodIva, CodEstadoProducto, CodMoneda, CodDescuento As String
    Dim CodCtaMercaderia As String
    Dim CodCtaVenta As String
    Dim CodCtaCosto As String
    Dim costoAnterior, ultimoCosto, fechaIngreso, Comision As String
    Dim stockMinimo, stockMaximo As String
    Dim numfamilia, numLinea, numRubro, numMedida, numIva, numEstadoProducto, numMoneda, numDescuento As String
    Dim NumColor As String
    Dim NumTalle As String

    Dim col_codempresa, tal_codempresa As Long

    ''' <summary>
    ''' Names of the two background colours, saved to ElriVo.xml on close.
    ''' </summary>
    Private color1, color2 As String

    'Para mostrar imagen
    Private direccionImagen As String = ""
    ''' <summary>
    ''' Path of the image copy that modificar writes to the temp folder. Limpiar and
    ''' LimpiarDatabinds delete that file, and Limpiar also blanks the path.
    ''' </summary>
    Private direccionTemporal As String = ""
    ''' <summary>
    ''' Kept as a field because an Image built with Image.FromStream needs its stream to stay open
    ''' for as long as the image is used.
    ''' </summary>
    Private MemoryFile As System.IO.MemoryStream
    Private datos() As Byte

    Dim candecimales As Integer

    ''' <summary>
    ''' These names are what Producto_Closing writes to ElriVo.xml and Configuraciones reads back
    ''' with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaint background on color change
        Me.Refresh()

        ' Save the color names
        color1 = Me.TopLeftColor.Color.Name.ToString()
        color2 = Me.BottomRightColor.Color.Name.ToString()

    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' in place of the plain back colour. The base method is not called.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Create the gradient
        Dim gradient As Brush = Nothing
        Try
            ' A zero-width or zero-height client area, as when the form is minimized, makes the
            ' LinearGradientBrush constructor throw. The empty Catch then skips painting instead
            ' of failing the paint cycle.
            Try
                gradient = New _
                System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, _
                TopLeftColor.Color, _
                BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(gradient, Me.ClientRectangle)
            Catch
            End Try
        Finally
            ' The Finally block disposes the brush even when FillRectangle fails, because the
            ' brush holds a GDI+ handle.
            If gradient IsNot Nothing Then gradient.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so a resize must repaint everything.
    ''' Otherwise the old gradient would remain in the areas Windows does not invalidate.
    ''' </summary>
    Private Sub Producto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Ensure we repaint when the form size changes
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the window state and the two background colours from ElriVo.xml next to the executing
    ''' assembly. Nothing here catches errors: the file and its configuration/Usuario element must
    ''' exist, or the exception propagates to Producto_Load. With Option Compare Text the node name
    ''' and key tests ignore case.
    ''' </summary>
    Sub Configuraciones()
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim RT As String = a.Location
        Dim RF As String = RT

        RF = System.IO.Path.GetDirectoryName(RT)

        ' The file is looked up beside the executing assembly, not in the working directory.
        Dim myXML As New IO.FileInfo(RF & "\ElriVo.xml")
        Dim myXMLDoc As New XmlDocument
        myXMLDoc.Load(myXML.FullName)
        Dim nodo As XmlNode
        ' Every add element is tested against all three keys. A key missing from the file leaves
        ' that setting at its designer value.
        For Each nodo In myXMLDoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Producto" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                'Colores
                If nodo.Attributes.GetNamedItem("key").Value = "ProductoColor1" Then
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ProductoColor2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If

            End If
        Next

Sale:
    End Sub

    ''' <summary>
    ''' Writes the settings back into the same ElriVo.xml entries that Configuraciones reads. It
    ''' stores "1" when the form is maximized and "0" for any other state, so a form closed while
    ''' minimized reopens as Normal. It also stores the two colour names. As when loading, a missing
    ''' file or element throws here.
    ''' </summary>
    Private Sub Producto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim RT As String = a.Location
        Dim RF As String = RT

        RF = System.IO.Path.GetDirectoryName(RT)
        Dim myXML As New IO.FileInfo(RF & "\ElriVo.xml")

        Dim myXMLDoc As New XmlDocument

        myXMLDoc.Load(myXML.FullName)

        Dim nodo As XmlNode
        For Each nodo In myXMLDoc.Item("configuration").Item("Usuario")
            If (nodo.Name = "add") Then

                If (nodo.Attributes.GetNamedItem("key").Value = "Producto") Then

                    If (Me.WindowState = FormWindowState.Maximized) Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If

                'Colores
                If (nodo.Attributes.GetNamedItem("key").Value = "ProductoColor1") Then
                    ' color1 and color2 are assigned only in ColorChanged, so these two values
                    ' depend on that handler having run while the form was open.
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = "ProductoColor2") Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next

        ' Save rewrites the whole file, keeping every other entry as it was loaded.
        myXMLDoc.Save(myXML.FullName)
Sale:
    End Sub

    ''' <summary>
    ''' Styles the direct children of elControl and hooks Escape-to-close on each one. The loop does
    ''' not recurse, so controls inside a GroupBox are not visited. Types are matched by runtime
    ''' class name, so a derived control with another class name gets no styling. Each font size is
    ''' the global size plus 0.25 points; for example, TAMANO1 of 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim TS1 As Single
        TS1 = TAMANO1 + 0.25
        Dim ts2 As Single
        ts2 = TAMANO2 + 0.25
        Dim ts3 As Single
        ts3 = TAMANO3 + 0.25
        Dim ts4 As Single
        ts4 = TAMANO4 + 0.25

        Dim ctrl As Control
        For Each ctrl In elControl.Controls
            AddHandler ctrl.KeyPress, AddressOf Salir
            ' Text-entry controls get size TS1 and colour CONCOLOR1. The colour is split into its
            ' parts by sentFuncion.ColorRed, ColorGreen and ColorBlue.
            If ctrl.GetType.Name = "TextBox" Or _
               ctrl.GetType.Name = "RadioButton" Or _
               ctrl.GetType.Name = "TxtConta" Or _
               ctrl.GetType.Name = "ComboBox" Or _
               ctrl.GetType.Name = "TxtMoneda" Or _
               ctrl.GetType.Name = "DataGrid" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", ts1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TS2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TS1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TS3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
            ' TxtConta controls were already styled by the first test; here they also get
            ' FORMATOCUENTA as their Mask.
            If ctrl.GetType.Name = "TxtConta" Then
                CType(ctrl, TxtConta.TxtConta).Mask = FORMATOCUENTA
                ctrl.Refresh()
            End If

        Next
    End Sub

    ''' <summary>
    ''' Attached to the KeyPress of every direct child, so Escape (character code 27, equal to
    ''' Keys.Escape) in any of them closes the form and so runs Producto_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode turns record actions and navigation on and turns Grabar and Cancelar off.
    ''' DeshabilitarBotones is the exact inverse, and other handlers read cmdGrabar.Enabled to tell
    ''' which mode is active.
    ''' </summary>
    Public Sub HabilitarBotones()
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

    Public Sub DeshabilitarBotones()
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

    ''' <summary>
    ''' The string "0" means no message, so helper results can be passed straight in. Any other text
    ''' is shown in the WinPopup1 notification, which shows and hides itself.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then Exit Sub
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True

    End Sub

    ''' <summary>
    ''' ds is refetched only when CargarDatos is True. The fetch copies the row at the list's
    ''' current position into the fields and then clears the flag, so later navigation reuses the
    ''' same list.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = SentImagenFlyer.DsRecorrerCodigo(Principal.EmpCodigo)
            Call AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Blanks the form for a new record. Deleting direccionTemporal when it is empty or already
    ''' gone throws, and the empty Catch ignores that. Campo_clave_tablas, shared with the search
    ''' dialogs, goes back to 0 so an old search result is not reused.
    ''' </summary>
    Public Sub Limpiar()
        direccionImagen = ""

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox12.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox4.Text = ""

        Label38.Text = ""
        PictureBox1.Image = Nothing

        Try
            File.Delete(direccionTemporal)
        Catch ex As Exception
        End Try
        direccionTemporal = ""

        Campo_clave_tablas = 0

    End Sub

    ''' <summary>
    ''' Clearing removes the links but leaves each control's last copied value in place. This is how
    ''' AsignarDataBinds leaves the fields filled yet detached from the datasets.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox4.DataBindings.Clear()

        Label38.DataBindings.Clear()
        PictureBox1.DataBindings.Clear()

        Try
            File.Delete(direccionTemporal)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' TextBox1 is hidden because it only carries the internal CODIMAGEN key; the user sees and
    ''' types NUMIMAGEN in TextBox2.
    ''' </summary>
    Public Sub Texto()
        'ENCABEZADO
        TextBox1.Visible = False

        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Asunto Correo"
        Label37.Text = "Proveedor"
        Label41.Text = "Imagen"

        Label5.Text = "Válido desde"
        Label23.Text = "Válido hasta"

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

        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")
        Tool.SetToolTip(PictureBox1, "Haga click para agregar o cambiar la Imagen de este Producto")

    End Sub

    ''' <summary>
    ''' Order matters here. Controls are styled and Escape is hooked first, and the fields are
    ''' blanked before labels and saved settings are applied. Only then is the list loaded and the
    ''' first record shown. An exception from Configuraciones stops the rest of the load.
    ''' </summary>
    Private Sub Producto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)

        Limpiar()
        Texto()
        Configuraciones()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()

        ' TextBox26 is moved outside the visible client area.
        TextBox26.Location = New Point(-150, -300)

        TextBox2.Focus()
        TextBox2.SelectionStart = 0
        ' Selecting the whole code lets a typed value replace it at once.
        TextBox2.SelectionLength = TextBox2.Text.Trim.Length

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        eliminar()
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
        BuscarProductos()
    End Sub

    ''' <summary>
    ''' Enters insert mode by switching the buttons to editing and blanking the fields.
    ''' cmdGrabar.Text stays "&amp;Grabar", so Grabar will call Insertar.
    ''' </summary>
    Private Sub nuevo()
        Try
            TextBox2.Focus()
            DeshabilitarBotones()
            Limpiar()

            Exit Sub
        Catch ex As Exception
            Call Mensaje("Ha ocurrido un error grave!!")
        End Try
    End Sub

    ''' <summary>
    ''' Enters modify mode and locks the code field, which identifies the record. The caption
    ''' "&amp;Grabar Mod." is the flag that Grabar and cancelar test to tell a modify from an
    ''' insert.
    ''' </summary>
    Private Sub modificar()

        Try
            TextBox2.ReadOnly = True
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."

            ' Saves the shown image to a temp file named after the code, so code 15 gives
            ' C:\WINDOWS\Temp\15.jpg. This gives Grabar a path in direccionImagen to pass on, and
            ' direccionTemporal remembers it so Limpiar can delete it later.
            If PictureBox1.Image IsNot Nothing Then
                direccionImagen = "C:\WINDOWS\Temp\" & TextBox2.Text & ".jpg"
                direccionTemporal = direccionImagen
                PictureBox1.Image.Save(direccionImagen)
            End If

            TextBox3.Focus()
            Exit Sub
        Catch ex As Exception
            Call Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: proveedor, image, start date, end date. Only the first failing
    ''' check is reported and focused, and nothing is saved in that case.
    ''' </summary>
    Private Sub Grabar()
        If TextBox12.Text = "" Then
            Mensaje("Ingrese un Proveedor")
            TextBox12.Focus()
        Else
            If PictureBox1.Image Is Nothing Then
                Mensaje("Debe cargar una imagen antes de continuar.")
                PictureBox1.Focus()
            Else
                If TextBox5.Text = "" Then
                    Mensaje("Ingrese una fecha desde!")
                    TextBox5.Focus()
                Else
                    If TextBox6.Text = "" Then
                        Mensaje("Ingrese una fecha hasta!")
                        TextBox6.Focus()
                    Else

                        ' The displayed image is disposed and released, with a forced collection,
                        ' before the record is written using direccionImagen as the image path.
                        Try
                            PictureBox1.Image.Dispose()
                        Catch ex As Exception
                        End Try

                        If PictureBox1.Image IsNot Nothing Then
                            PictureBox1.Image.Dispose()
                            PictureBox1.Image = Nothing
                            GC.Collect()
                            GC.WaitForPendingFinalizers()
                        End If

                        ' cmdGrabar.Text selects the operation and is only changed further down,
                        ' so at most one of these two blocks runs. The proveedor is sent as
                        ' TextBox12.Tag, which holds CODPROVEEDOR, not the NUMPROVEEDOR shown as
                        ' text.
                        If cmdGrabar.Text = "&Grabar" Then
                            If SentImagenFlyer.Insertar(UsuCodigo, EmpCodigo, TextBox3.Text, TextBox2.Text, TextBox3.Text, TextBox12.Tag, direccionImagen, TextBox5.Text, TextBox6.Text, TextBox4.Text) = True Then
                                Mensaje("Registro guardado correctamente")
                            Else
                                Mensaje("El registro no se ha guardado")
                            End If
                        End If

                        If cmdGrabar.Text = "&Grabar Mod." Then
                            If SentImagenFlyer.Modificar(Val(TextBox1.Text), UsuCodigo, EmpCodigo, TextBox3.Text, TextBox2.Text, TextBox3.Text, TextBox12.Tag, direccionImagen, TextBox5.Text, TextBox6.Text, TextBox4.Text) = True Then
                                Mensaje("Registro modificado")
                            Else
                                Mensaje("El registro no se ha modificado")
                            End If
                        End If

                        TextBox2.ReadOnly = False
                        HabilitarBotones()
                        cmdNuevo.Focus()
                        CargarDatos = True

                        ' After a modify, the same record stays on screen and its picture is
                        ' reloaded from direccionImagen. After an insert, the form is cleared, the
                        ' list reloaded and the last row shown.
                        If cmdGrabar.Text = "&Grabar Mod." Then
                            cmdGrabar.Text = "&Grabar"
                            If direccionImagen <> "" Then
                                PictureBox1.Image = System.Drawing.Image.FromFile(direccionImagen)
                            Else
                                PictureBox1.Image = Nothing
                            End If
                        Else
                            Call Limpiar()
                            Call VerificarDatos()
                            ' VerificarDatos has already shown the row at the current position;
                            ' this moves to the last row and shows that one instead. With 8 rows,
                            ' Count - 1 gives position 7.
                            Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
                            AsignarDataBinds(ds)
                        End If
                    End If
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Leaves either editing mode. After a modify, only the mode caption is restored; the edited
    ''' values stay on screen until the next move, which refetches the list because CargarDatos is
    ''' True. After an insert, the fields are blanked and the list is reloaded and shown.
    ''' </summary>
    Private Sub cancelar()
        TextBox2.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
        End If
        TextBox2.Focus()
        TextBox2.SelectionStart = 0
        TextBox2.SelectionLength = TextBox2.Text.Trim.Length
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    ''' <summary>
    ''' A TextBox1 value of 0 or blank means no stored record is shown, so nothing is asked or
    ''' deleted. Deletion goes ahead only when the frmMensaje dialog returns Yes, and the list is
    ''' reloaded afterwards.
    ''' </summary>
    Private Sub eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        Dim elmensaje As New frmMensaje
        elmensaje.lblMensaje.Text = "Esta seguro de eliminar " & TextBox3.Text & "?"
        elmensaje.ShowDialog()
        If elmensaje.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            If SentImagenFlyer.Eliminar(TextBox1.Text) = True Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                cmdSiguiente.Focus()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Each move first makes sure ds is loaded, then changes the BindingContext position and copies
    ''' the selected record into the fields.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' The currency manager keeps the position inside the list. At the last of 5 rows (position
        ' 4), adding 1 leaves it at 4 and the same record is shown again. Anterior behaves the
        ' same way at row 0.
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)

    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub

    ''' <summary>
    ''' The search globals are assigned before ShowDialog so they are in place while the dialog
    ''' runs. An accepted choice puts its CodBuscar into TextBox1 as the key and loads that record.
    ''' </summary>
    Public Sub Buscar()

        Dim frmBuscar As New BuscarCodigo
        CodigoBus = "CODIMAGEN"
        DescripcionBus = "DESIMAGEN"
        NumCodigoBus = "NUMIMAGEN"
        NombretablaBus = "IMAGENFLYER"
        frmBuscar.Text = "IMAGEN"
        frmBuscar.ShowDialog()
        If frmBuscar.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim resultado_busqueda As parametros
            resultado_busqueda = frmBuscar.ResultadoBusqueda
            TextBox1.Text = resultado_busqueda.CodBuscar
            AsignarDataBindsBuscar(resultado_busqueda.CodBuscar)
        End If
        frmBuscar.Dispose()
        TextBox2.Focus()

    End Sub

    Private Sub TextBox5_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Generic form of Buscar that stores the chosen key in the shared Campo_clave_tablas instead
    ''' of a field, using NumBuscar when CodBuscar is Nothing. A cancelled dialog leaves
    ''' Campo_clave_tablas as it was.
    ''' </summary>
    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim frmBuscar As New BuscarCodigo

        Dim sentFuncion As New Funcion.Funcion

        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        frmBuscar.Text = nombre_tabla
        frmBuscar.ShowDialog()
        If frmBuscar.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim resultado_busqueda As parametros
            resultado_busqueda = frmBuscar.ResultadoBusqueda
            If resultado_busqueda.CodBuscar = Nothing Then
                Campo_clave_tablas = resultado_busqueda.NumBuscar
            Else
                Campo_clave_tablas = resultado_busqueda.CodBuscar
            End If
        End If
        frmBuscar.Dispose()

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' TextBox1 is bound to the navigation list, so its text becomes the CODIMAGEN of the row at
    ''' the current position. That code decides which record is fetched into DsMover.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        ' Clearing first is required, because adding a second binding for the same property of a
        ' control throws ArgumentException.
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODIMAGEN"))

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = SentImagenFlyer.DsRecorrerDescripcion(Val(TextBox1.Text), Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMIMAGEN"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DESIMAGEN"))

        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "Table.CODPROVEEDOR"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMPROVEEDOR"))
        Label38.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NOMBREPROVEEDOR"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.ASUNTOCORREO"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.FECHADESDE"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.FECHAHASTA"))

        'Cargar imagen
        Try
            ' The IMAGEN bytes arrive through the Tag binding and are decoded into a new Image. A
            ' null column or empty or invalid bytes make the conversion or Image.FromStream throw,
            ' and the picture is then left empty.
            PictureBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "Table.IMAGEN"))
            ' The previous image is disposed before it is replaced, so its GDI+ resources are
            ' freed at once.
            If Not (PictureBox1.Image Is Nothing) Then
                PictureBox1.Image.Dispose()
            End If
            datos = PictureBox1.Tag
            MemoryFile = New System.IO.MemoryStream(datos)
            PictureBox1.Image = System.Drawing.Image.FromStream(MemoryFile)
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try

        ' Unbinding right after the copy keeps the values in the controls but detaches them, so
        ' typing in a field never writes back into ds or DsMover.
        LimpiarDatabinds()

        TextBox2.Focus()
        TextBox2.SelectionStart = 0
        TextBox2.SelectionLength = TextBox2.Text.Trim.Length
    End Sub

    ''' <summary>
    ''' Does the same copy as AsignarDataBinds for a known CODIMAGEN, usually from a search. It does
    ''' not touch TextBox1, which callers fill themselves, and does not move the focus.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = SentImagenFlyer.DsRecorrerDescripcion(parametro_busqueda, Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMIMAGEN"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DESIMAGEN"))

        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "Table.CODPROVEEDOR"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NUMPROVEEDOR"))
        Label38.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NOMBREPROVEEDOR"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.ASUNTOCORREO"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.FECHADESDE"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.FECHAHASTA"))

        'Cargar imagen
        Try
            PictureBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "Table.IMAGEN"))
            If Not (PictureBox1.Image Is Nothing) Then
                PictureBox1.Image.Dispose()
            End If
            datos = PictureBox1.Tag
            MemoryFile = New System.IO.MemoryStream(datos)
            PictureBox1.Image = System.Drawing.Image.FromStream(MemoryFile)
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try

        LimpiarDatabinds()
    End Sub

    Private Sub TextBox4_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' In editing mode, crear_validated_codigo checks the typed code and its result is shown unless
    ''' it is "0". In browse mode, Validar_Tabla converts the typed NUMIMAGEN into its CODIMAGEN,
    ''' and a result of 0 means no such record exists.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True Then
            Mensaje(sentFuncion.crear_validated_codigo(cmdGrabar, TextBox2, TextBox3, "CODIMAGEN", "IMAGENFLYER", "NUMIMAGEN", EmpCodigo))
        Else
            If TextBox2.Text.Trim.Length > 0 Then
                TextBox1.Text = sentFuncion.Validar_Tabla("CODIMAGEN", "IMAGENFLYER", "NUMIMAGEN", TextBox2.Text, EmpCodigo, True)
                If Not TextBox1.Text = 0 Then
                    AsignarDataBindsBuscar(TextBox1.Text)
                Else
                    Mensaje("Codigo de Imagen no existe...")
                    TextBox2.Focus()
                    TextBox2.SelectionStart = 0
                    TextBox2.SelectionLength = TextBox2.Text.Trim.Length
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the focus to the button that fits the mode: Nuevo while browsing, Grabar while
    ''' editing.
    ''' </summary>
    Private Sub TextBox25_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmdNuevo.Enabled = True Then
            Me.cmdNuevo.Focus()
        Else
            Me.cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Builds today's date as dd/MM/yyyy with a literal "/" whatever the culture. For example, day
    ''' 7 of month 9 gives "07/09/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")
    End Function

    ''' <summary>
    ''' Uses the same layout for a given date string. CDate parses it with the current culture and
    ''' throws if it is not a date.
    ''' </summary>
    Private Function ConvertirFecha(ByVal fecha_a_modificar As String) As String
        ConvertirFecha = Format(CDate(fecha_a_modificar), "dd")
        ConvertirFecha = ConvertirFecha & "/" & Format(CDate(fecha_a_modificar), "MM")
        ConvertirFecha = ConvertirFecha & "/" & Format(CDate(fecha_a_modificar), "yyyy")
    End Function

    ''' <summary>
    ''' Only while browsing, reloads the fields of the record whose code is in TextBox1. Val turns a
    ''' blank code into 0.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = False Then
            AsignarDataBindsBuscar(Val(TextBox1.Text))
        End If
    End Sub

    ''' <summary>
    ''' Runs in both modes. The helper gets the proveedor box, the name label and the SQL expression
    ''' joining the trimmed APELLIDO and NOMBRE, and its returned text goes to Mensaje.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox12, Label38, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo))
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Hands the colours, captions, code, description, current image and image path to
        ' Principal.MostrarImagen.
        Principal.MostrarImagen(TopLeftColor.Color, BottomRightColor.Color, "Código", "Descripción", TextBox2.Text, TextBox3.Text, PictureBox1.Image, direccionImagen)
    End Sub

    Private Sub Producto_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' A nonzero Campo_clave_tablas after the search is taken as the chosen CODIMAGEN and loaded.
    ''' Zero leaves the current record on screen.
    ''' </summary>
    Private Sub BuscarProductos()
        Buscar_Tabla_Ultimo("IMAGENFLYER P ", "P.DESIMAGEN", "P.CODIMAGEN", "P.NUMIMAGEN", "Buscar Imagen", "", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    Private Sub TxtConta1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtMoneda9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox28_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Any character not found in StringCadena is dropped, and InStr with CompareMethod.Text
        ' ignores case. This test runs first, so Enter and the asterisk reach the checks below
        ' only if StringCadena contains them.
        If InStr(StringCadena, Chr(tecla), CompareMethod.Text) = 0 Then tecla = 0 : GoTo saletextbox12
        If tecla = 13 Then
            TextBox5.Focus()
        End If
        ' An asterisk (42) opens the proveedor search. A choice fills the code into Tag, the
        ' number into Text and the name into Label38 from the shared Campo_ values, and the
        ' asterisk itself is never typed.
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label38.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
saletextbox12:

        ' Setting Handled stops the TextBox from inserting the character.
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter (13) moves along the entry order TextBox2, TextBox3, TextBox12, TextBox5, TextBox6,
    ''' TextBox4 and finally cmdGrabar.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox3.Focus()
        End If
        ' The asterisk opens the record search only while browsing. In either mode it is swallowed
        ' rather than typed.
        If tecla = 42 Then
            If cmdGrabar.Enabled = False Then
                BuscarProductos()
            End If
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox12.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' CDate accepts any date the current culture can parse, and the text is rewritten in that
    ''' culture's short form. The range test is strict, so equal start and end dates pass.
    ''' Refocusing does not undo the change, and Grabar itself only checks that both fields are
    ''' non-empty.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim.Length = 0 Then Exit Sub
        Try
            TextBox5.Text = CDate(TextBox5.Text)
            If TextBox6.Text.Trim.Length <> 0 Then
                If CDate(TextBox6.Text) < CDate(TextBox5.Text) Then
                    Mensaje("La Fecha Desde debe ser Menor")
                    TextBox5.Focus()
                End If
            End If
        Catch ex As Exception
            Mensaje("La fecha esta mal escrita")
            TextBox5.Focus()
        Finally
        End Try


    End Sub

    ''' <summary>
    ''' Mirrors TextBox5_Validated for the end date, with the same strict comparison.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Trim.Length = 0 Then Exit Sub
        Try
            TextBox6.Text = CDate(TextBox6.Text)
            If TextBox5.Text.Trim.Length <> 0 Then
                If CDate(TextBox5.Text) > CDate(TextBox6.Text) Then
                    Mensaje("La Fecha Hasta debe ser Mayor")
                    TextBox6.Focus()
                End If
            End If
        Catch ex As Exception
            Mensaje("La fecha esta mal escrita")
            TextBox6.Focus()
        End Try
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Only a digit appends "/", when the text
        ' is 2 or 5 characters long. The slash goes in before the key itself is added. Typing 1,
        ' 2, 0, 3 gives "12/03", the dd/MM/yyyy shape that MaxLength 10 fits.
        If tecla >= 48 And tecla <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then TextBox5.AppendText("/")
        If tecla = 13 Then
            TextBox6.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Uses the same slash insertion as TextBox5_KeyPress; Enter goes on to TextBox4.
        If tecla >= 48 And tecla <= 57 And (TextBox6.Text.Length = 2 Or TextBox6.Text.Length = 5) Then TextBox6.AppendText("/")
        If tecla = 13 Then
            TextBox4.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

    End Sub

    ''' <summary>
    ''' Last box in the Enter chain: Enter sends focus to cmdGrabar so the record can be saved from
    ''' the keyboard.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As Object, e As Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            cmdGrabar.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
End Class
End Namespace
