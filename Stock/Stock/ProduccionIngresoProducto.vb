' Windows Forms screen for recording the products that come in from production: a header and a
' list of detail lines, each with a product, an ordered quantity and a received quantity. Lines
' are kept in the in-memory detProduccion table and shown read-only in dgDetalle. Entering a
' product that is already listed adds to that line instead of creating a second one. EstadoDetalle
' and Linea are shared between agregarDetalle, CargarLinea and MakeDataSet and decide whether a
' row is added, replaced or accumulated. Window state and gradient colours are read from
' ElriVo.xml on load and written back when the form closes.
Imports BD.BD
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports WinPopup.WinPopup
Imports System.Security.Cryptography
Imports Fecha.Fecha

Namespace stock
Partial Public Class ProduccionIngresoProducto
Inherits System.Windows.Forms.Form
    Dim Funcion As Funcion.Funcion
    ''' <summary>
    ''' Set to True by limpiar; nothing else here reads it.
    ''' </summary>
    Dim actualizaDetalle As Boolean
    ''' <summary>
    ''' Detail lines built by MakeTable. It must exist before limpiar runs, because limpiar clears
    ''' its rows.
    ''' </summary>
    Dim detProduccion As DataTable
    ''' <summary>
    ''' Colour names saved from the colour pickers and written to ElriVo.xml by _Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' 1-based position of the detail row being edited or merged into; 0 when no row is targeted.
    ''' </summary>
    Dim Linea As Int32
    ''' <summary>
    ''' Mode for the next MakeDataSet call: 0 appends a new row, 2 overwrites row Linea, and 3 adds
    ''' the entered quantity to row Linea.
    ''' </summary>
    Dim EstadoDetalle As Int32
    Dim CargarDatos As Boolean
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim Costo As String

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Escape (character code 27) closes the form from any control that has this handler attached.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
    Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the gradient background. The names are kept so _Closing can store them
        ' as strings that Color.FromName can read back.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim LGBrush As Brush
        Try
            ' ForwardDiagonal blends from the top-left colour to the bottom-right colour across
            ' the whole client area.
            LGBrush = New _
             System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LGBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed even when filling fails; the empty Catch means a paint error
            ' never stops the form from drawing.
            If Not (LGBrush Is Nothing) Then LGBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly. Under configuration/Usuario, the "add"
    ''' entries keyed by this form's Name set the window state ("1" = maximized, anything else =
    ''' normal). The entries keyed Name &amp; "Color1" and Name &amp; "Color2" set the gradient
    ''' colours through Color.FromName. Load throws if the file is missing.
    ''' </summary>
    Private Sub Configuraciones()
        Dim NombreAssembly As System.Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim AssemblyPath As String = NombreAssembly.Location
        Dim RutaApp As String = AssemblyPath
        RutaApp = Path.GetDirectoryName(AssemblyPath)
        Dim File As New FileInfo(RutaApp & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(File.FullName)
        Dim node As XmlNode
        ' Any missing configuration or Usuario element, or any "add" node without a key or value
        ' attribute, throws here, before a value can be applied.
        For Each node In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: the file is reloaded and only entries that already exist are
    ''' updated, so no missing key is ever added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim NombreAssembly As System.Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim AssemblyPath As String = NombreAssembly.Location
        Dim RutaApp As String = AssemblyPath
        RutaApp = Path.GetDirectoryName(AssemblyPath)
        Dim File As New FileInfo(RutaApp & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(File.FullName)
        Dim node As XmlNode
        For Each node In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' The window state is written as "1" or "0", the same encoding Configuraciones
                    ' reads.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' The whole document is saved back to the same file. A load or save failure here raises
        ' during Closing.
        doc.Save(File.FullName)
    End Sub
    ''' <summary>
    ''' Only the direct children of elControl are visited, with no recursion. Controls inside a
    ''' GroupBox or panel keep their designer fonts and never get the Escape handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim objControl As Control
        Dim Funcion As New Funcion.Funcion()
        ' Each size is the shared base size plus a quarter point. For example, a base of 8 gives
        ' 8.25 pt.
        Dim Tam1 As Single = Principal.TAMANO1 + 0.25
        Dim Tam2 As Single = Principal.TAMANO2 + 0.25
        Dim Tam3 As Single = Principal.TAMANO3 + 0.25
        Dim Tam4 As Single = Principal.TAMANO4 + 0.25
        For Each objControl In elControl.Controls
            AddHandler objControl.KeyPress, AddressOf Salir
            ' Controls are matched by the exact runtime type name. A subclass with a different
            ' name gets none of these styles.
            If objControl.GetType().Name = "TextBox" Or objControl.GetType().Name = "RadioButton" Or objControl.GetType().Name = "TxtConta" Or objControl.GetType().Name = "ComboBox" Or objControl.GetType().Name = "TxtMoneda" Or objControl.GetType().Name = "DataGrid" Then
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objControl.ForeColor = System.Drawing.Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR1), Funcion.ColorGreen(Principal.CONCOLOR1), Funcion.ColorBlue(Principal.CONCOLOR1))
            End If
            If objControl.GetType().Name = "Label" Or objControl.GetType().Name = "GroupBox" Then
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objControl.ForeColor = System.Drawing.Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR2), Funcion.ColorGreen(Principal.CONCOLOR2), Funcion.ColorBlue(Principal.CONCOLOR2))
            End If
            If objControl.GetType().Name = "CheckBox" Then
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objControl.ForeColor = System.Drawing.Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR4), Funcion.ColorGreen(Principal.CONCOLOR4), Funcion.ColorBlue(Principal.CONCOLOR4))
            End If
            If objControl.GetType().Name = "Button" Then
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tam3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objControl.ForeColor = System.Drawing.Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR3), Funcion.ColorGreen(Principal.CONCOLOR3), Funcion.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' The string "0" means no message, so callers can pass a result code straight through without
    ''' showing a popup.
    ''' </summary>
    Private Sub Mensajes(ByVal Mensajes_desplegar As String)
        If Not Mensajes_desplegar = "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = Mensajes_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Me.MoverLinea(Me, False)
        ' The grid style is rebuilt so the description column follows the new form width. Any
        ' error is swallowed, so resizing never fails.
        Try
            Me.MakeDataStyle()
        Catch e1 As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Returns the header and detail entry to an empty state and unlocks the header fields that
    ''' agregarDetalle makes read-only once lines exist.
    ''' </summary>
    Public Sub limpiar()
        actualizaDetalle = True
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox3.Tag = 0
        Textbox4.Text = ""
        Fecha2.ResetText()
        TextBox6.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TextBox17.Text = ""
        ' This is the form's own Tag, not a control's.
        Tag = 0
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        ' detProduccion keeps its columns; only rows are removed, so MakeDataSet can refill it
        ' without calling MakeTable again.
        detProduccion.Rows.Clear()
        ' Back to append mode, so a stale Linea cannot be overwritten by the next line.
        EstadoDetalle = 0
        Label31.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda12.Text = ""
        cmdGrabar.Text = ""
        TextBox17.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        limpiarDetalle()
    End Sub
    ''' <summary>
    ''' Clears the bindings of the header controls and of the form itself, so a new data source can
    ''' be bound without duplicate-binding errors.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Me.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Clears only the line being typed. TextBox9.Tag holds the product code that agregarDetalle
    ''' compares against CodProducto, so it is reset to 0.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar2.SendToBack()
        Borrar2.SendToBack()
        TextBox9.Text = ""
        TextBox1.Text = ""
        TextBox9.Tag = 0
        TxtMoneda3.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda3.ReadOnly = False
    End Sub
    Private Sub Texto()
        ' Both tables are created empty here and have no columns.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label32.Text = "Sucursal*"
        Label1.Text = "Proveedor*"
        Label2.Text = "Tipo de Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha*"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotizacion 1"
        Label7.Text = "Cotizacion 2"
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Textbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Textbox4.ForeColor = System.Drawing.Color.IndianRed
        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda8.ForeColor = System.Drawing.Color.Blue
        TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda9.ForeColor = System.Drawing.Color.Blue
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda12.ForeColor = System.Drawing.Color.Blue
        ' AsignarEventos attaches Salir only to child controls, so the form itself needs its own
        ' handler.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Browsing mode: navigation and new/delete are allowed, saving is not, and the line-entry
    ''' picture boxes are hidden. DeshabilitarBotones sets the opposite, with cmdModificar disabled
    ''' in both modes.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar2.Visible = False
        Borrar2.Visible = False
    End Sub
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
        Volcar2.Visible = True
        Borrar2.Visible = True
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' AsignarEventos runs before Texto so the bold 12-point fonts that Texto sets are not
        ' overwritten by the generic sizes.
        Me.AsignarEventos(Me)
        Me.HabilitarBotones()
        Me.Texto()
        ' limpiar needs detProduccion to exist already, or Rows.Clear fails.
        Me.limpiar()
        Me.MoverLinea(Me, False)
        ' Colours and window state from ElriVo.xml are applied after the controls are styled.
        Me.Configuraciones()
        CargarDatos = True
        Me.VerificarDatos()
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' The table name "Produccion" must match the MappingName in MakeDataStyle for the grid style
    ''' to apply. Quantities and costs are stored as strings and converted with CDec when
    ''' accumulated.
    ''' </summary>
    Private Sub MakeTable()
        detProduccion = New DataTable("Produccion")

        Dim Linea As New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim CodProducto As New DataColumn("CodProducto", Type.GetType("System.Int64"))
        Dim CodigoBarra As New DataColumn("CodigoBarra", Type.GetType("System.String"))
        Dim DesProducto As New DataColumn("DesProducto", Type.GetType("System.String"))
        Dim CantidadOrden As New DataColumn("CantidadOrden", Type.GetType("System.String"))
        Dim Cantidad As New DataColumn("Cantidad", Type.GetType("System.String"))
        Dim Costo As New DataColumn("Costo", Type.GetType("System.String"))
        Dim CostoTotal As New DataColumn("CostoTotal", Type.GetType("System.String"))
        detProduccion.Columns.Add(Linea)
        detProduccion.Columns.Add(CodProducto)
        detProduccion.Columns.Add(CodigoBarra)
        detProduccion.Columns.Add(DesProducto)
        detProduccion.Columns.Add(CantidadOrden)
        detProduccion.Columns.Add(Cantidad)
        detProduccion.Columns.Add(Costo)
        detProduccion.Columns.Add(CostoTotal)
    End Sub

    ''' <summary>
    ''' tipocosto defaults to -1, which stores 0 for both Costo and CostoTotal. Any other value is
    ''' written to both columns unchanged.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal tipocosto As Decimal = -1)
        ' Replaces row Linea with the entry fields and then returns to append mode.
        If EstadoDetalle = 2 Then
            detProduccion.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detProduccion.Rows(Linea - 1)("CodigoBarra") = TextBox9.Text
            detProduccion.Rows(Linea - 1)("DesProducto") = TextBox1.Text
            detProduccion.Rows(Linea - 1)("CantidadOrden") = TxtMoneda7.Text
            detProduccion.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            If tipocosto = -1 Then
                detProduccion.Rows(Linea - 1)("Costo") = 0
                detProduccion.Rows(Linea - 1)("CostoTotal") = 0
            Else
                detProduccion.Rows(Linea - 1)("Costo") = tipocosto
                detProduccion.Rows(Linea - 1)("CostoTotal") = tipocosto
            End If
            Linea = 0
            EstadoDetalle = 0
        ElseIf EstadoDetalle = 0 Then
            ' Lin is 1-based and equals the new row's index plus one. For example, with 2 rows the
            ' new row gets Lin 3 at index 2.
            Dim Total As Int32 = detProduccion.Rows.Count + 1
            Dim Nuevo As DataRow
            Nuevo = detProduccion.NewRow
            Nuevo("Lin") = Total
            detProduccion.Rows.Add(Nuevo)
            detProduccion.Rows(Total - 1)("CodProducto") = TextBox9.Tag
            detProduccion.Rows(Total - 1)("CodigoBarra") = TextBox9.Text
            detProduccion.Rows(Total - 1)("DesProducto") = TextBox1.Text
            detProduccion.Rows(Total - 1)("CantidadOrden") = TxtMoneda7.Text
            detProduccion.Rows(Total - 1)("Cantidad") = TxtMoneda3.Text
            If tipocosto = -1 Then
                detProduccion.Rows(Total - 1)("Costo") = 0
                detProduccion.Rows(Total - 1)("CostoTotal") = 0
            Else
                detProduccion.Rows(Total - 1)("Costo") = tipocosto
                detProduccion.Rows(Total - 1)("CostoTotal") = tipocosto
            End If
        ElseIf EstadoDetalle = 3 Then
            detProduccion.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detProduccion.Rows(Linea - 1)("CodigoBarra") = TextBox9.Text
            detProduccion.Rows(Linea - 1)("DesProducto") = TextBox1.Text
            detProduccion.Rows(Linea - 1)("CantidadOrden") = TxtMoneda7.Text
            detProduccion.Rows(Linea - 1)("Cantidad") = CStr(CDec(detProduccion.Rows(Linea - 1)("Cantidad")) + CDec(TxtMoneda3.Text))
            If tipocosto = -1 Then
                detProduccion.Rows(Linea - 1)("Costo") = 0
                detProduccion.Rows(Linea - 1)("CostoTotal") = 0
            Else
                detProduccion.Rows(Linea - 1)("Costo") = tipocosto
                detProduccion.Rows(Linea - 1)("CostoTotal") = tipocosto
            End If
            Linea = 0
            EstadoDetalle = 0
        End If
        ' Runs after every mode, including an EstadoDetalle value that matched no branch and left
        ' the rows untouched.
        CalcularCosto()
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Builds a new style on each call, and the old one is cleared before adding, so repeated calls
    ''' from _Resize and agregarDetalle never stack styles.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim dgTableStyle As New DataGridTableStyle
        dgTableStyle.MappingName = "Produccion"
        dgTableStyle.AlternatingBackColor = Color.LightGray
        Dim dgColumnaTextBox As DataGridTextBoxColumn
        dgColumnaTextBox = New DataGridTextBoxColumn
        dgColumnaTextBox.MappingName = "Lin"
        dgColumnaTextBox.HeaderText = "Nº"
        dgColumnaTextBox.Width = 40
        dgTableStyle.GridColumnStyles.Add(dgColumnaTextBox)
        dgColumnaTextBox = New DataGridTextBoxColumn
        dgColumnaTextBox.MappingName = "CodigoBarra"
        dgColumnaTextBox.HeaderText = "Cod. Producto"
        dgColumnaTextBox.Width = 120
        dgTableStyle.GridColumnStyles.Add(dgColumnaTextBox)
        dgColumnaTextBox = New DataGridTextBoxColumn
        dgColumnaTextBox.MappingName = "Desproducto"
        dgColumnaTextBox.HeaderText = "Descripción"
        ' The four fixed-width columns take 400 pixels, and the description gets the rest minus a
        ' margin. For example, a 1000-pixel-wide form gives 510.
        dgColumnaTextBox.Width = Me.Width - 490
        dgTableStyle.GridColumnStyles.Add(dgColumnaTextBox)
        ' Costo and CostoTotal stay in the table but have no column style, so the grid does not
        ' show them.
        dgColumnaTextBox = New DataGridTextBoxColumn
        dgColumnaTextBox.MappingName = "CantidadOrden"
        dgColumnaTextBox.HeaderText = "Cantidad Orden."
        dgColumnaTextBox.Width = 120
        dgTableStyle.GridColumnStyles.Add(dgColumnaTextBox)
        dgColumnaTextBox = New DataGridTextBoxColumn
        dgColumnaTextBox.MappingName = "Cantidad"
        dgColumnaTextBox.HeaderText = "Cantidad Ingreso"
        dgColumnaTextBox.Width = 120
        dgTableStyle.GridColumnStyles.Add(dgColumnaTextBox)
        dgTableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dgTableStyle)
    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea (1-based) into the entry fields and switches to mode 2, so the next
    ''' MakeDataSet overwrites this row instead of appending.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = (detProduccion.Rows(Linea - 1)("CodProducto"))
        TextBox9.Text = (detProduccion.Rows(Linea - 1)("CodigoBarra"))
        TextBox1.Text = (detProduccion.Rows(Linea - 1)("DesProducto"))
        TxtMoneda3.Text = CStr(detProduccion.Rows(Linea - 1)("Cantidad"))
        TxtMoneda7.Text = CStr(detProduccion.Rows(Linea - 1)("CantidadOrden"))
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensajes("Ingrese Código de Producto")
            TextBox9.Focus()
            Return
        End If
        ' Empty quantities are stored as 0, so CDbl below does not fail on an empty string.
        If TxtMoneda7.Text = "" Then TxtMoneda7.Text = 0
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If CDbl(TxtMoneda3.Text) = 0 Then
            Mensajes("Especifique Cantidad de Ingreso")
            ' The marker tells txtFocus_GotFocus to leave the entered line alone so the user can
            ' correct the quantity.
            txtFocus.Text = "nolimpiar"
            TxtMoneda3.Focus()
            Return
        End If
        Dim ultimaLin As Int32
        Dim currentCell As DataGridCell
        ' A duplicate check runs only in append mode. A line loaded for editing (mode 2) is
        ' replaced even if its product appears elsewhere.
        If EstadoDetalle = 0 Then
            For i As Int64 = 0 To detProduccion.Rows.Count - 1
                ' If the product code appears on more than one row, the last match wins. For
                ' example, matches at indexes 0 and 3 give Linea 4.
                If TextBox9.Tag = detProduccion.Rows(i)("CodProducto") Then
                    Linea = i + 1
                    EstadoDetalle = 3
                End If
            Next
        End If
        MakeDataSet()
        MakeDataStyle()
        ' Rebinding after MakeDataStyle lets the style whose MappingName matches the table name
        ' apply to the refreshed rows.
        dgDetalle.DataSource = detProduccion
        If detProduccion.Rows.Count > 0 Then
            ' Once any line exists, these header fields are locked; limpiar is what unlocks them.
            TextBox2.ReadOnly = True
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
            TxtMoneda2.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        ' After a successful add, the grid cursor moves to the last row, which is where an
        ' appended line lands.
        ultimaLin = detProduccion.Rows.Count - 1
        currentCell = New DataGridCell(ultimaLin, 0)
        dgDetalle.CurrentCell = currentCell
    End Sub


    ''' <summary>
    ''' txtFocus acts as a command channel through its Text. "linea" adds the typed line,
    ''' "agregarNuevoDetalle()" clears the entry for the next product, and "nolimpiar" keeps the
    ''' current entry.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' Set before the add so that, when the add succeeds, the next If also runs and clears
            ' the entry fields for the following product.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' agregarDetalle changes the marker to "nolimpiar" only when the received quantity is
            ' zero. Stopping here keeps focus on TxtMoneda3, where it placed it.
            If txtFocus.Text = "nolimpiar" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' The marker stays "nolimpiar" until something else changes it, so later focus events keep
        ' sending the user back to the product field.
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If
    End Sub
End Class
End Namespace
