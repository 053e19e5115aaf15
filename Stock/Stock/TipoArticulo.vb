' Maintains the rows of the TIPOARTICULO table for the current company (EmpCodigo) through a code
' box and a description box. On load the form styles its controls, reads its window state and
' gradient colours from OndaNet.xml beside the assembly, and loads the company's record keys into
' ds. Navigation moves the binding position over ds, and AsignarDataBinds then fetches that key's
' single record into DsMover to fill the text boxes. Nuevo and Modificar switch to edit mode
' through estado and the Grabar caption, which Grabar reads to choose insert or update. When the
' form closes, the window state and colours are written back to the same file.
Option Explicit On 
Option Strict Off

Imports  System.Windows.Forms
Imports System.Xml
Imports System.IO
Imports  System.ComponentModel
Imports  System.Runtime.InteropServices
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Reflection

Namespace stock
Partial Public Class TipoArticulo
    Inherits System.Windows.Forms.Form

    Dim max As New Funcion.Funcion
    Dim fecha As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentTipoArticulo As New SentTipoArticulo.TipoArticulo
    ''' <summary>
    ''' Mode flag: Nuevo sets 0 (new record, duplicate check on in TextBox1_Leave), Limpiar sets 1
    ''' (browsing), and Modificar sets 2 (the update branch of Grabar also requires this).
    ''' </summary>
    Dim estado As Integer = 0
    Dim conectar As New Funcion.Funcion
    Dim cnn As New SqlClient.SqlConnection
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' When True, the next VerificarDatos call queries ds again; after a load it stays False, so
    ''' navigation does not query on every click.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds the list of record keys (CODTIPOARTICULO) that the navigation buttons move through.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds only the record being shown, fetched again by key on each move.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names saved by _Closing; ColorChanged is the only place that assigns them.
    ''' </summary>
    Dim color1, color2 As String

    ''' <summary>
    ''' The order matters: Limpiar sets estado to 1, Configuraciones applies the saved settings, and
    ''' the first data load runs only after conectar.Conectar.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AsignarEventos(Me)
        Me.Texto()
        Me.Limpiar()
        Me.Configuraciones()
        Me.HabilitarBotones()
        conectar.Conectar()
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Sets the font and fore colour of each direct child of elControl, matching on its exact
    ''' runtime type name. Controls inside containers are not visited, and subclasses with other
    ''' type names are left alone.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim Control As System.Windows.Forms.Control
        Dim sentFuncion As New Funcion.Funcion
        ' Sizes are the global TAMANO constants plus a quarter point, so a TAMANO1 of 8 gives an
        ' 8.25 pt font.
        Dim fuente1 As Single = CType((TAMANO1 + 0.25), Single)
        Dim fuente2 As Single = CType((TAMANO2 + 0.25), Single)
        Dim fuente3 As Single = CType((TAMANO3 + 0.25), Single)
        Dim fuente4 As Single = CType((TAMANO4 + 0.25), Single)
        For Each Control In elControl.Controls
            If Control.GetType.Name = "TextBox" Or Control.GetType.Name = "RadioButton" Or Control.GetType.Name = "TxtConta" Or Control.GetType.Name = "ComboBox" Or Control.GetType.Name = "CheckedListBox" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The CONCOLOR value is split into red, green and blue parts by Funcion, and each
                ' part is narrowed to a Byte.
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR1), Byte), Integer))
            End If
            If Control.GetType.Name = "Label" Or Control.GetType.Name = "GroupBox" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If Control.GetType.Name = "CheckBox" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR4), Byte), Integer))
            End If
            If Control.GetType.Name = "Button" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets the title, text and fading auto-hide options on WinPopup1 for each message shown.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "OndaNet Stock"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours, and the names are kept so they can be
    ''' saved on closing.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Redraw, when either color changes
        Refresh()
        color1 = CType(TopLeftColor.Color.Name, String)
        color2 = CType(BottomRightColor.Color.Name, String)
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the client area. Any failure, such as a zero-size rectangle while
    ''' minimized, is swallowed and leaves the background unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Draw background gradient
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch

        Finally
            ' br stays Nothing if the brush constructor threw, so it is disposed only when it was
            ' created.
            If Not (br Is Nothing) Then
                br.Dispose()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Browse mode: everything except Grabar and Cancelar is enabled.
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
    ''' Edit mode: only Grabar and Cancelar stay enabled, so the user cannot navigate away from an
    ''' unsaved record.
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

    ''' <summary>
    ''' Also resets estado to 1, so callers that need another mode must set estado after calling
    ''' this.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        estado = 1
    End Sub

    ''' <summary>
    ''' Repaints so the gradient is stretched over the new client size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the add elements under configuration/Usuario in OndaNet.xml, in the assembly's folder.
    ''' If the file, one of those elements, or a key or value attribute is missing, an exception is
    ''' thrown during load.
    ''' </summary>
    Private Sub Configuraciones()

        Dim oAssembly As Assembly
        Dim sPath As String
        Dim sPathUsada As String
        Dim oFile As FileInfo
        Dim oDoc As XmlDocument
        Dim oNode As XmlNode

        oAssembly = System.Reflection.Assembly.GetExecutingAssembly
        sPath = oAssembly.Location
        ' Point Path to Assemblies Path Only!! 
        sPathUsada = sPath
        ' Only the directory of the assembly path is used; the first assignment is overwritten.
        sPathUsada = Path.GetDirectoryName(sPath)

        oFile = New FileInfo(sPathUsada + "\OndaNet.xml")

        oDoc = New XmlDocument
        oDoc.Load(oFile.FullName)

        For Each oNode In oDoc("configuration")("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = "TipoArticuloEstado" Then
                    If oNode.Attributes.GetNamedItem("value").Value = "1" Then
                        ' A stored value of "1" means maximized; any other value opens the form
                        ' normal size.
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If oNode.Attributes.GetNamedItem("key").Value = "TipoArticuloColor1" Then
                    ' Colours are stored by name, for example "Blue", and restored with
                    ' Color.FromName.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName((oNode.Attributes.GetNamedItem("value").Value.ToString))
                End If
                If oNode.Attributes.GetNamedItem("key").Value = "TipoArticuloColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName((oNode.Attributes.GetNamedItem("value").Value.ToString))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads ds first if it was flagged. The currency manager keeps Position within the row
    ''' range, so at the last row the position stays put. Then the displayed record is fetched for
    ''' the new key.
    ''' </summary>
    Public Sub Siguiente()
        VerificarDatos()
        With Me.BindingContext.Item(ds, "Table")
            .Position = .Position + 1
        End With
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        With Me.BindingContext.Item(ds, "Table")
            .Position = .Position - 1
        End With
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the index of the last key row.
        Me.BindingContext.Item(ds, "Table").Position = Me.BindingContext.Item(ds, "Table").Count - 1
        AsignarDataBinds()
    End Sub

    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext.Item(ds, "Table").Position = 0
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Shows the Buscar dialog loaded from TIPOARTICULO for this company. On OK, the returned code
    ''' is put in TextBox1 and used as the key to load that record.
    ''' </summary>
    Public Sub buscar()
        Dim campo_retorno As String = "DESTIPOARTICULO"
        Dim frmBusqueda As New Buscar
        Dim funcionBusqueda As New Funcion.Funcion

        frmBusqueda.Text = "TipoArticulo"
        With frmBusqueda
            .Cargar_Datos(funcionBusqueda.Buscar("CODTIPOARTICULO", "NUMTIPOARTICULO", campo_retorno, "TIPOARTICULO", EmpCodigo, 1))
        End With
        frmBusqueda.ShowDialog()
        If frmBusqueda.DialogResult = DialogResult.OK Then
            Dim LaBusquedaDevuelta As parametros
            LaBusquedaDevuelta = frmBusqueda.ResultadoBusqueda
            Me.TextBox1.Text = LaBusquedaDevuelta.CodBuscar
            ' CodBuscar must convert to Long; a non-numeric value throws here.
            AsignarDataBindsBuscar(CType(LaBusquedaDevuelta.CodBuscar, Long))
        End If
        frmBusqueda.Dispose()
    End Sub

    ''' <summary>
    ''' Binds the boxes to a single record by key without moving the position in ds. Navigation
    ''' afterwards continues from the earlier position, not from the found record.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        ' Tag carries the key that Eliminar and Modificar read with Val.
        Me.TextBox1.Tag = parametro_busqueda
        ' Bindings were cleared above, so the old DsMover is released before it is replaced and
        ' bound again.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentTipoArticulo.DsRecorrerDescripcion(parametro_busqueda)
        Me.TextBox1.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.NUMTIPOARTICULO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.DESTIPOARTICULO"))
        Me.TextBox1.Text = Me.TextBox1.Text.Trim()
        Me.TextBox2.Text = Me.TextBox2.Text.Trim()
    End Sub

    ''' <summary>
    ''' Leaves any edit mode. It restores the insert caption, clears the boxes and reloads ds, so
    ''' the form shows the first record again.
    ''' </summary>
    Public Sub cancelar()
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        End If
        Me.Limpiar()
        Me.cmdNuevo.Focus()
        Me.HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Both estado = 2 and the "&amp;Grabar Mod." caption are needed for Grabar to take the update
    ''' branch. Any exception is swallowed.
    ''' </summary>
    Public Sub Modificar()
        Try
            estado = 2
            Me.TextBox2.Focus()
            Me.DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
        Catch

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the row whose key is in TextBox1.Tag. Val returns 0 for
    ''' an empty or non-numeric Tag. On success the list is reloaded so the deleted key is no longer
    ''' browsed.
    ''' </summary>
    Public Sub Eliminar()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Esta seguro de eliminar?"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            If sentTipoArticulo.Eliminar(Val(Me.TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                Me.Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        msg.Dispose()
    End Sub

    Private Sub Grabar()

        Dim Grabados As Integer

        ' Only the description box is checked for blank text; the code box may be empty.
        If TextBox2.Text.Length = 0 Then
            Mensaje("El código no puede quedar en blanco!!!")
            Exit Sub
        End If

        ' The Grabar caption tells the two modes apart: "&Grabar" inserts and "&Grabar Mod."
        ' updates. The insert branch does not change the caption, so only one branch runs per
        ' call.
        If Me.cmdGrabar.Text = "&Grabar" Then
            Grabados = sentTipoArticulo.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo)
            ' Insertar returns a count; 0 means no row was stored.
            If Grabados <> 0 Then
                Mensaje("Registro guardado correctamente")
            Else : Mensaje("Registro no fue guardado")
            End If
        End If
        ' With the update caption but estado not equal to 2, nothing is saved, yet the form is
        ' still reset below.
        If Me.cmdGrabar.Text = "&Grabar Mod." And estado = 2 Then
            If sentTipoArticulo.Modificar(Val(Me.TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else : Mensaje("Registro no se ha modificado")
            End If
            Me.cmdGrabar.Text = "&Grabar"
        End If
        ' After either branch, the form clears, reloads the key list and returns to browse mode.
        Me.Limpiar()
        CargarDatos = True
        VerificarDatos()
        Me.HabilitarBotones()
    End Sub

    ''' <summary>
    ''' Bindings are cleared first, so typing a new record does not write into the bound DsMover
    ''' row. estado is set to 0 after Limpiar, which had set it to 1, so the code box checks for
    ''' duplicates.
    ''' </summary>
    Public Sub Nuevo()
        Try
            Me.TextBox1.DataBindings.Clear()
            Me.TextBox2.DataBindings.Clear()
            Me.Limpiar()
            Me.DeshabilitarBotones()
            estado = 0
            Me.TextBox1.Focus()
        Catch

        Finally

        End Try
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
        cancelar()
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
        buscar()
    End Sub

    ''' <summary>
    ''' Writes the current window state ("1" when maximized, otherwise "0") and the colour names
    ''' into the matching add elements, then saves the whole document over OndaNet.xml.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim oAssembly As Assembly
        Dim sPath As String
        Dim sPathUsada As String
        Dim oFile As FileInfo
        Dim oDoc As XmlDocument
        Dim oNode As XmlNode

        oAssembly = System.Reflection.Assembly.GetExecutingAssembly
        sPath = oAssembly.Location
        ' Point Path to Assemblies Path Only!! 
        sPathUsada = sPath
        sPathUsada = Path.GetDirectoryName(sPath)

        oFile = New FileInfo(sPathUsada + "\OndaNet.xml")

        oDoc = New XmlDocument
        oDoc.Load(oFile.FullName)

        For Each oNode In oDoc("configuration")("Usuario")
            If oNode.Name = "add" Then

                If oNode.Attributes.GetNamedItem("key").Value = "TipoArticuloEstado" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        oNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If oNode.Attributes.GetNamedItem("key").Value = "TipoArticuloColor1" Then
                    ' color1 and color2 are written even when ColorChanged never ran during this
                    ' session.
                    oNode.Attributes.GetNamedItem("value").Value = color1
                End If
                If oNode.Attributes.GetNamedItem("key").Value = "TipoArticuloColor2" Then
                    oNode.Attributes.GetNamedItem("value").Value = color2
                End If


            End If
        Next
        oDoc.Save(oFile.FullName)

    End Sub

    ''' <summary>
    ''' Loads the key list only when CargarDatos is set. The new ds gets a new currency manager, so
    ''' browsing restarts at its first row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = sentTipoArticulo.DsRecorrerCodigo(EmpCodigo)
            Me.AsignarDataBinds()
            CargarDatos = False
        End If

    End Sub

    ''' <summary>
    ''' A two-step bind. First TextBox1.Tag is bound to CODTIPOARTICULO of the current ds row. Then
    ''' that key is used to fetch the full record into DsMover, which fills both boxes. For example,
    ''' a current key of 7 gives a Tag of 7, and DsMover then holds the code and description of
    ''' record 7. With no rows, Val of the empty Tag gives 0.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()

        Me.TextBox1.DataBindings.Add(New Binding("tag", Me.ds, "Table.CODTIPOARTICULO"))

        Me.DsMover.Dispose()
        Me.DsMover.Clear()
        Me.DsMover = sentTipoArticulo.DsRecorrerDescripcion(Val(Me.TextBox1.Tag))
        Me.TextBox1.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.NUMTIPOARTICULO"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", Me.DsMover, "Table.DESTIPOARTICULO"))
        ' The bound values may carry padding, so both boxes are trimmed after binding.
        Me.TextBox1.Text = Me.TextBox1.Text.Trim()
        Me.TextBox2.Text = Me.TextBox2.Text.Trim()
    End Sub

    ''' <summary>
    ''' Also clears the bindings on the form itself, not only those on the two boxes.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' The "&amp;Grabar" caption set here is the mode marker compared in Grabar and cancelar, so
    ''' these texts must match those comparisons.
    ''' </summary>
    Private Sub Texto()
        Me.Label1.Text = "Código:"
        Me.Label2.Text = "Descripcion"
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

    ''' <summary>
    ''' Closes the form when the key pressed is Escape, character code 27.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim acentos As Short = Asc(e.KeyChar)
        If acentos = 27 Then
            Me.Close()
        End If

    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infTipoArticulo()
    End Sub

    ''' <summary>
    ''' Enter (13) moves on to the description box, and a null character is discarded.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim acentos As Short = Asc(e.KeyChar)

        If acentos = 13 Then
            Me.TextBox2.Focus()
        End If
        If acentos = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Enter moves focus to the Grabar button so the record can be saved from the keyboard.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim acentos As Short = Asc(e.KeyChar)

        If acentos = 13 Then
            Me.cmdGrabar.Focus()
        End If
        If acentos = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The code is stored in upper case. Only for a new record (estado 0) is it checked against
    ''' existing NUMTIPOARTICULO values of the company; a non-zero Validar_Tabla result means it is
    ''' taken, and focus is sent back.
    ''' </summary>
    Private Sub TextBox1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        TextBox1.Text = UCase(TextBox1.Text)
        If estado = 0 Then
            If sentFuncion.Validar_Tabla("CODTIPOARTICULO", "TIPOARTICULO", "NUMTIPOARTICULO", TextBox1.Text, EmpCodigo) <> 0 Then
                Mensaje("Codigo ya existe")
                TextBox1.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs in every mode, so leaving an empty description box while browsing also shows the
    ''' warning and takes focus back.
    ''' </summary>
    Private Sub TextBox2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Leave
        TextBox2.Text = UCase(TextBox2.Text)
        If TextBox2.Text.Length = 0 Then
            Mensaje("Descripcion no puede quedar en blanco")
            TextBox2.Focus()
        End If

    End Sub
End Class
End Namespace
