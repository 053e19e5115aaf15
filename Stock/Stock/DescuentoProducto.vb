' Windows Forms screen for browsing, creating, modifying and deleting the product discounts of the
' company in EmpCodigo. Load styles the controls, restores window state and gradient colours from
' an XML settings file, and fills ds through VerificarDatos. Navigation moves the BindingContext
' position over ds, and AsignarDataBinds then loads the code and percentage of the current row
' into DsMover and copies them into the boxes. The CargarDatos flag makes the next VerificarDatos
' refetch ds, the cmdGrabar caption ("&Grabar" or "&Grabar Mod.") chooses between insert and
' modify, and codigo_existe, set when TextBox2 is validated, makes the next Grabar save nothing.
' Closing writes the window state and colours back to the same XML file.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml

Namespace stock
Partial Public Class DescuentoProducto

    ''' <summary>
    ''' Data object for this screen: it supplies the list (DsRecorrerCodigo), the single row
    ''' (DsRecorrerDescripcion) and the Insertar, Modificar and Eliminar calls.
    ''' </summary>
    Dim SentDescuentoProducto As New SentDescuentoProducto.DescuentoProducto
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema


    ''' <summary>
    ''' When True, the next VerificarDatos refetches ds and sets this back to False. It starts True
    ''' so the call from Load fills ds, and Grabar, Cancelar and Eliminar set it again after
    ''' changing data.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Set False by TextBox2_Validated when the lookup reports an existing code. Grabar consumes it
    ''' by setting it back to True and returning focus to TextBox2 without saving, so the user must
    ''' press Grabar again. Cancelar also resets it.
    ''' </summary>
    Dim codigo_existe As Boolean = True

    ''' <summary>
    ''' ds holds the company's discount list and carries the navigation position; DsMover holds the
    ''' single row fetched for the code currently shown.
    ''' </summary>
    Dim ds As New DataSet()
    Dim DsMover As New DataSet()

    'Definimos dos variables donde almacenaremos los colores seleccionados por el usuario
    'y así poder cargarlos nuevamente al ventana maximizarlos
    Dim Color1 As String
    Dim Color2 As String

    'Escuchamos el evento ColorChanged de uno de los selectores de colores
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'Repintamos el contexto del diálogo
        Me.Refresh()
        'Actualizamos la variable de color
        Color1 = TopLeftColor.Color.Name.ToString
        ' Colours are kept by name, a custom colour by its ARGB hex, so AColor restores either.
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient over the whole client area in place of the normal background. The
    ''' Refresh calls in ColorChanged and in the Resize handler make it repaint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim myBrush As Drawing2D.LinearGradientBrush
        Try
            myBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
            'Tenga en cuenta que se produce una excepción cuando se intenta crear un pincel LinearGradientBrush
            'con un rectángulo de anchura o altura cero.
        Finally
            ' If the brush constructor throws, myBrush is never assigned, so this check keeps
            ' Finally from failing on Nothing.
            If myBrush IsNot Nothing Then
                myBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so a size change needs the whole surface
    ''' redrawn.
    ''' </summary>
    Private Sub DescuentoProducto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'Redibujamos el fondo
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml next to the executable. Under configuration/Usuario, each add element
    ''' whose key matches sets the window state ("1" means maximized, any other value means normal)
    ''' or a gradient colour. Nothing here catches an exception, so a missing or malformed file
    ''' fails the form's Load.
    ''' </summary>
    Sub Configuraciones()


        'Este sub se encarga de cargar la configuración guardada del form
        'Tarea directorio Actual
        Dim miLlamada As Reflection.Assembly
        ' The path comes from the running assembly's location, so the settings file is found next
        ' to the executable whatever the current directory is.
        miLlamada = Reflection.Assembly.GetExecutingAssembly()
        Dim miRuta As String = miLlamada.Location
        Dim Path As String = miRuta
        Path = System.IO.Path.GetDirectoryName(miRuta)
        'Le hacemos un load al XML
        Dim XMLDoc As New XmlDocument()
        Dim directorio As New FileInfo(Path & "\ElriVo.xml")
        XMLDoc.Load(directorio.FullName)
        'Saca el tamaño de los controles
        Dim childnode As XmlNode
        ' The keys are tested independently on each add element, so an element matching none of
        ' them is ignored, and if a key appears twice the later element wins.
        For Each childnode In XMLDoc("configuration")("Usuario")
            If childnode.Name = "add" Then
                'Datos del Usuario Logueado
                If childnode.Attributes.GetNamedItem("key").Value = "DescuentoProducto" Then
                    If childnode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If childnode.Attributes.GetNamedItem("key").Value = "DescuentoProductoColor1" Then
                    ' AColor turns the stored text back into a Color, the reverse of the names
                    ' saved by ColorChanged.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(childnode.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If childnode.Attributes.GetNamedItem("key").Value = "DescuentoProductoColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(childnode.Attributes.GetNamedItem("value").Value.ToString())
                End If

            End If
        Next

    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Reloads the settings file and rewrites only the value attribute of the three keys it finds.
    ''' A key absent from the file is not added. A minimized window is saved as "0" and so comes
    ''' back as Normal.
    ''' </summary>
    Private Sub DescuentoProducto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'Salva la configuración del form.
        'Tarea directorio Actual
        Dim miLlamada As Reflection.Assembly
        miLlamada = Reflection.Assembly.GetExecutingAssembly()
        Dim miRuta As String = miLlamada.Location
        Dim Path As String = miRuta
        Path = System.IO.Path.GetDirectoryName(miRuta)
        'Le hacemos un load al XML
        Dim XMLDoc As New XmlDocument()
        Dim directorio As New FileInfo(Path & "\ElriVo.xml")
        XMLDoc.Load(directorio.FullName)
        'guarda el estado delcontrol
        Dim childnode As XmlNode
        ' Same walk as Configuraciones, but here the attributes are written instead of read.
        For Each childnode In XMLDoc("configuration")("Usuario")
            If childnode.Name = "add" Then
                If childnode.Attributes.GetNamedItem("key").Value = "DescuentoProducto" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        childnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        childnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If childnode.Attributes.GetNamedItem("key").Value = "DescuentoProductoColor1" Then
                    childnode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If childnode.Attributes.GetNamedItem("key").Value = "DescuentoProductoColor2" Then
                    childnode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the file in place; nothing here catches a failure to load or save.
        XMLDoc.Save(directorio.FullName)
    End Sub
    ''' <summary>
    ''' Sets font and fore colour on the direct children of elControl, matched by exact type name.
    ''' Controls nested inside a container are not visited, and a derived class with another type
    ''' name is skipped.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim unFuncion As New Funcion.Funcion

        ' Each size is the configured value plus 0.25 points, e.g. a TAMANO1 of 8 gives 8.25.
        Dim TAMANOTEXTOS As Single = CType(TAMANO1, Double) + 0.25
        Dim TAMANOLABEL As Single = CType(TAMANO2, Double) + 0.25
        Dim TAMANOBOTONES As Single = CType(TAMANO3, Double) + 0.25
        Dim TAMANOCHECKRADIO As Single = CType(TAMANO4, Double) + 0.25

        'Para todos los objetos encontrados en el Form, les asigna la fuente y el color
        'según su tipo

        For Each obj As Control In elControl.Controls
            If obj.GetType().Name = "TextBox" Or obj.GetType().Name = "RadioButton" Or obj.GetType().Name = "TxtConta" Or obj.GetType().Name = "ComboBox" Then
                obj.Font = New Font("Microsoft Sans Serif", TAMANOTEXTOS, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' ColorRed, ColorGreen and ColorBlue split one stored colour into components;
                ' FromArgb with three values gives an opaque colour.
                obj.ForeColor = Color.FromArgb(unFuncion.ColorRed(CONCOLOR1), unFuncion.ColorGreen(CONCOLOR1), unFuncion.ColorBlue(CONCOLOR1))
            End If
            If obj.GetType().Name = "Label" Or obj.GetType().Name = "GroupBox" Then
                obj.Font = New Font("Microsoft Sans Serif", TAMANOLABEL, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                obj.ForeColor = Color.FromArgb(unFuncion.ColorRed(CONCOLOR2), unFuncion.ColorGreen(CONCOLOR2), unFuncion.ColorBlue(CONCOLOR2))
            End If
            If obj.GetType().Name = "CheckBox" Then
                obj.Font = New Font("Microsoft Sans Serif", TAMANOTEXTOS, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                obj.ForeColor = Color.FromArgb(unFuncion.ColorRed(CONCOLOR4), unFuncion.ColorGreen(CONCOLOR4), unFuncion.ColorBlue(CONCOLOR4))
            End If
            If obj.GetType().Name = "Button" Then
                obj.Font = New Font("Microsoft Sans Serif", TAMANOBOTONES, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                obj.ForeColor = Color.FromArgb(unFuncion.ColorRed(CONCOLOR3), unFuncion.ColorGreen(CONCOLOR3), unFuncion.ColorBlue(CONCOLOR3))

            End If

        Next
    End Sub
    ''' <summary>
    ''' Browse mode. DeshabilitarBotones below is its exact inverse: every button flips, leaving
    ''' only Grabar and Cancelar enabled while editing.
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
    ''' A text of "0" counts as no message, so callers can pass a returned result straight through,
    ''' as TextBox2_Validated does.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If Not mensaje_desplegar = "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Sub VerificarDatos()
        'Llena el dataset con los descuentos de producto, dependiendo de la variable EmpCodigo
        'Esta variable muy importante, contiene el CODIGO de la EMPRESA que se ha logueado
        'Si CargarDatos = True, vuelve a llenar el dataset ds. Se utiliza cuando inserta, elimina o modifica algún registro
        If CargarDatos = True Then
            ' ds is replaced by a new DataSet, whose CurrencyManager starts at position 0, so
            ' after a refetch AsignarDataBinds shows the first row.
            ds.Clear()
            ds = SentDescuentoProducto.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' TextBox1 holds the hidden record code, so after this Eliminar does nothing (Val("") is 0)
    ''' until a record is shown again.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TxtMoneda1.Text = ""

    End Sub
    ''' <summary>
    ''' TextBox1 is hidden: it carries the internal code used for fetching and deleting, while
    ''' TextBox2 shows the user-facing number.
    ''' </summary>
    Sub texto()
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        TextBox1.Visible = False
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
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
    ''' Order matters: styling and captions come first, Configuraciones sets window state and
    ''' colours, and VerificarDatos runs last with CargarDatos still True from its initializer, so
    ''' the first record is displayed.
    ''' </summary>
    Private Sub DescuentoProducto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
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

    ''' <summary>
    ''' The caption stays "&amp;Grabar", which is what makes the next Grabar insert.
    ''' </summary>
    Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox2.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        End Try
    End Sub
    ''' <summary>
    ''' The code box is locked because its text is what Grabar passes to Modificar; the caption
    ''' change is the mode switch Grabar tests.
    ''' </summary>
    Sub Modificar()
        Try
            TextBox2.ReadOnly = True
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TxtMoneda1.Focus()
        Catch
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Checks run in order: a pending existing-code flag, then an empty code, then an empty
    ''' TxtMoneda1. Only when all pass does it save, passing TxtMonedaBase (the box's value form)
    ''' rather than its displayed text.
    ''' </summary>
    Sub Grabar()
        If Not codigo_existe Then
            codigo_existe = True
            TextBox2.Focus()
        Else
            If TextBox2.Text.Trim = "" Then        'FALTA INGRESAR CÓDIGO
                Mensaje("Debe cargar un código")
                TextBox2.Focus()
            Else
                If TxtMoneda1.Text.Trim = "" Then
                    Mensaje("Debe cargar una descripción")
                    TxtMoneda1.Focus()
                Else
                    ' Insert mode leaves the caption as "&Grabar", so in practice only one of this
                    ' block and the next runs.
                    If cmdGrabar.Text = "&Grabar" Then
                        If SentDescuentoProducto.Insertar(TextBox2.Text, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                            Mensaje("Registro guardado correctamente")
                        Else
                            Mensaje("El registro no se ha guardado")
                            Limpiar()
                        End If
                    End If

                    If cmdGrabar.Text = "&Grabar Mod." And cmdGrabar.Enabled = True Then
                        If SentDescuentoProducto.Modificar(TextBox2.Text, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                            Mensaje("Registro Modificado")

                        Else
                            Mensaje("Registro No se Modifico")
                        End If
                    End If
                    ' Back to browse mode in both modes, even when the save failed; CargarDatos
                    ' True makes the next VerificarDatos refetch the list.
                    TextBox2.ReadOnly = False
                    HabilitarBotones()
                    cmdNuevo.Focus()
                    CargarDatos = True
                    ' After a modify only the caption is restored and the fields keep the saved
                    ' text. After an insert the list is refetched and moved to its last row, e.g.
                    ' with 5 rows the position becomes 4, and that row is displayed.
                    If cmdGrabar.Text = "&Grabar Mod." Then
                        cmdGrabar.Text = "&Grabar"
                    Else

                        Limpiar()
                        VerificarDatos()
                        Me.BindingContext.Item(ds, "Table").Position = Me.BindingContext.Item(ds, "Table").Count - 1
                        AsignarDataBinds(ds)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the tail of Grabar without saving. In modify mode the fields are not reloaded here,
    ''' but CargarDatos is True so the next navigation refetches them.
    ''' </summary>
    Sub Cancelar()
        codigo_existe = True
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
        ' Nothing happens while no record is shown, since an empty or non-numeric TextBox1 gives
        ' Val of 0.
        If Not Val(TextBox1.Text) = 0 Then
            Dim frm As frmMensaje = New frmMensaje

            frm.lblMensaje.Text = "Esta seguro de eliminar el Descuento Producto " & TextBox2.Text & "?"
            frm.ShowDialog()
            ' Only a Yes from the confirmation dialog deletes; after success the list is refetched
            ' and its first row displayed.
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                If SentDescuentoProducto.Eliminar(TextBox1.Text) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each navigation call runs VerificarDatos first so a pending refetch happens before the
    ''' position is used.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        Me.BindingContext.Item(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    Sub Anterior()
        VerificarDatos()
        ' The CurrencyManager clamps the position to the list, so Anterior on the first row stays
        ' at 0 and Siguiente on the last row stays there.
        Me.BindingContext.Item(ds, "Table").Position -= 1
        AsignarDataBinds(ds)

    End Sub

    Sub Siguiente()
        VerificarDatos()
        Me.BindingContext.Item(ds, "Table").Position += 1
        AsignarDataBinds(ds)

    End Sub
    Sub Ultimo()
        VerificarDatos()
        ' With 10 rows the position becomes 9; AsignarDataBinds then displays that row.
        Me.BindingContext.Item(ds, "Table").Position = Me.BindingContext.Item(ds, "Table").Count - 1
        AsignarDataBinds(ds)

    End Sub
    ''' <summary>
    ''' Opens the search dialog filled from the discount table of this company. On OK the chosen
    ''' code is put into TextBox1 and its row loaded, but the position in ds is not moved, so the
    ''' next navigation continues from the old position.
    ''' </summary>
    Sub Buscar()
        Dim unaBusqueda As New Buscar
        Dim parametro_busqueda As parametros

        unaBusqueda.Text = "Descuentos de Productos"
        With unaBusqueda

            .Cargar_Datos(sentFuncion.Buscar("CODDESCUENTO", "NUMDESCUENTO", "PORCENTAJEDESCUENTO", _
            "DESCUENTOPRODUCTO", EmpCodigo, 1))
        End With
        unaBusqueda.ShowDialog()
        If (unaBusqueda.DialogResult = System.Windows.Forms.DialogResult.OK) Then

            parametro_busqueda = unaBusqueda.ResultadoBusqueda
            TextBox1.Text = parametro_busqueda.CodBuscar

            AsignarDataBindsBuscar(parametro_busqueda.CodBuscar)
        End If

        ' ShowDialog does not dispose the form, so it is disposed here after its result has been
        ' read.
        unaBusqueda.Dispose()
    End Sub
    ''' <summary>
    ''' Binding TextBox1 to ds pushes the current row's code into its text; Val of that code then
    ''' fetches the detail row, e.g. code 12 gives DsRecorrerDescripcion(12, EmpCodigo). The
    ''' bindings are removed afterwards, so the boxes keep the copied text but edits never write
    ''' back into either DataSet.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As System.Data.DataSet)

        TextBox1.DataBindings.Clear() 'limpia el binding por si acaso estaba en uso
        TextBox2.DataBindings.Clear() 'limpia el binding por si acaso estaba en uso
        TxtMoneda1.DataBindings.Clear() 'limpia el binding por si acaso estaba en uso

        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODDESCUENTO"))

        ' The previous single-row DataSet is released before the reference is replaced by a new
        ' one.
        DsMover.Dispose()
        DsMover.Clear()

        DsMover = SentDescuentoProducto.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMDESCUENTO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", DsMover, "Table.PORCENTAJEDESCUENTO"))

        TextBox1.DataBindings.Clear() 'Limpia el binding, por si acaso estaba en uso
        TextBox2.DataBindings.Clear() 'Limpia el binding, por si acaso estaba en uso
        TxtMoneda1.DataBindings.Clear() 'Limpia el binding, por si acaso estaba en uso
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
    End Sub
    ''' <summary>
    ''' Same as the second half of AsignarDataBinds, but the code comes from the search result
    ''' instead of the current row of ds; the caller has already put it into TextBox1.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        TextBox2.DataBindings.Clear() 'limpia el binding por si acaso estaba en uso
        TxtMoneda1.DataBindings.Clear() 'limpia el binding por si acaso estaba en uso


        DsMover.Dispose()
        DsMover.Clear()

        DsMover = SentDescuentoProducto.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMDESCUENTO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", DsMover, "Table.PORCENTAJEDESCUENTO"))

        TextBox2.DataBindings.Clear() 'Limpia el binding, por si acaso estaba en uso
        TxtMoneda1.DataBindings.Clear() 'Limpia el binding, por si acaso estaba en uso
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
    End Sub
    ''' <summary>
    ''' Any character outside the accepted set is swallowed by setting Handled, e.g. '%'. Backspace
    ''' (8), Enter (13) and space are let through, and Enter also moves focus to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim aceptados As Object
        Dim KeyAscii As Short = Asc(e.KeyChar)
        aceptados = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " "
        If InStr(aceptados, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                'Solo si se presionó ENTER
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim aceptados As Object
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Same filter as TextBox2 plus '.' and ',' for decimals.
        aceptados = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789.," & Chr(8) & Chr(13) & " "
        If InStr(aceptados, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                'Solo si se presionó ENTER
                If cmdGrabar.Enabled Then
                    cmdGrabar.Focus()
                Else
                    cmdNuevo.Focus()
                End If
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' Up and Down both just move to the other field, since the screen has only two editable
        ' boxes.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeDescuentoProducto()
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim codigo_buscado, msg_retorno As String
        ' The helper receives the save button, both boxes, column and table names and the company,
        ' and returns a message; only an exact match with the text below marks the code as
        ' existing.
        msg_retorno = sentFuncion.crear_validated_codigo(cmdGrabar, TextBox2, TxtMoneda1, "CODDESCUENTO", "DESCUENTOPRODUCTO", "NUMDESCUENTO", EmpCodigo)
        Mensaje(msg_retorno)
        codigo_buscado = "Código Existe..!!!"
        If msg_retorno = codigo_buscado Then
            codigo_existe = False
        End If
    End Sub

    ''' <summary>
    ''' Each call creates a new viewer window and report and fills it from
    ''' informe.InfDescuentoProducto. Show is modeless, so this form stays usable while the report
    ''' is open.
    ''' </summary>
    Public Sub InformeDescuentoProducto()
        Ver = New VerInformes
        reporte = New infDescuentoProducto
        reporte.SetDataSource(informe.InfDescuentoProducto)
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace
