' A filter form that collects product, family, line and rubro ranges plus a movement date range,
' turns them into SQL condition fragments and then calls FichaArticulo. On load it styles its
' direct child controls, clears the criteria, sets captions and restores the window state and
' gradient colours from ElriVo.xml; closing writes those three settings back to the same file. In
' each range box, '*' opens a search dialog that leaves its pick in campo_clave_tablas, and the
' handler then rebinds the box and fills the matching description label from that key. Validated
' handlers re-read descriptions and recheck each from/to pair through Funcion helpers, sending any
' text other than "0" to the popup. Mostrar runs Validaciones, ArmarCondicion, ArmarOrden and
' FichaArticulo in that order, so FichaArticulo sees the condition fields freshly rebuilt.
Imports Funcion
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.ComponentModel

Namespace stock
Partial Public Class ResumenReferencia
    Inherits System.Windows.Forms.Form
    Private SentInformes As New Global.SentInformes.Informes
    ''' <summary>
    ''' Helper instance shared by the KeyPress and Validated handlers for lookups, range checks and
    ''' descriptions.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Product, family, line and rubro filters, rebuilt by ArmarCondicion on every Mostrar; each
    ''' piece starts with "AND", so the text can follow a WHERE clause that already has a condition.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' The four date fragments carry the same range against different aliases and columns
    ''' (C.FECHACOMPRA, C.FECHAOP, V.FECHAVENTA, T.FECHATRANSFERENCIA); all are empty when both date
    ''' boxes are empty.
    ''' </summary>
    Dim condicioncompra As String
    Dim condicionOrdenPro As String
    Dim condicionventa As String
    Dim condiciontranferencia As String
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Key picked in the last search dialog. It is a String that is set to 0, so after a cancelled
    ''' search it holds "0", and the lookups in the KeyPress handlers receive that value.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    Dim ann As New Sistema
    Private CargarDatos As Boolean = True
    Private ds As New DataSet
    Private DsMover As New DataSet
    ''' <summary>
    ''' Color names written back to ElriVo.xml on close. Only ColorChanged assigns them.
    ''' </summary>
    Private Color1, Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Handles both pickers. Refresh repaints the gradient at once, and the colour is kept by Name
    ''' so Configuraciones can rebuild it with AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        'tareito de las configuraciones
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a gradient running from TopLeftColor to BottomRightColor
    ''' instead of the default background; the base method is not called, so nothing is painted
    ''' beneath it.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush = Nothing
        ' LinearGradientBrush throws on an empty rectangle, as when the client area has zero
        ' height while minimized; the empty Catch skips painting for that pass, and Finally
        ' disposes the brush in every case.
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a full repaint is needed after each resize;
    ''' otherwise only the newly exposed strips would be painted and bands from the old size would
    ''' remain.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads the add entries under configuration/Usuario in ElriVo.xml, beside the executing
    ''' assembly. No handler here: a missing or malformed file, or a missing Usuario node, raises
    ''' out of the Load event.
    ''' </summary>
    Sub Configuraciones()
        Dim interfaz As System.Reflection.Assembly
        interfaz = System.Reflection.Assembly.GetExecutingAssembly
        Dim r As String
        Dim dir As String
        ' The settings file is looked up in the folder of the executing assembly, not in the
        ' current directory.
        r = interfaz.Location
        dir = r
        dir = System.IO.Path.GetDirectoryName(r)
        Dim xmlArchivo As New System.IO.FileInfo(dir & "\ElriVo.xml")
        Dim Doc As New XmlDocument
        Doc.Load(xmlArchivo.FullName)
        ' Every add element must carry key and value attributes, because GetNamedItem returns
        ' Nothing for a missing one and reading .Value on it throws; child nodes with other names
        ' are skipped.
        For Each nodo As XmlNode In Doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoCompras" Then
                    ' Only "1" maximizes; "0" or any other text leaves the window Normal.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' If a key appears more than once, the last entry wins because each match simply
                ' overwrites the colour.
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1" Then Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2" Then Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reloads the file, rewrites only the three keys it knows and
    ''' saves. It runs before the form is disposed, so WindowState still reflects what the user
    ''' left, and any failure to load or save propagates out of Closing.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim interfaz As System.Reflection.Assembly
        interfaz = System.Reflection.Assembly.GetExecutingAssembly
        Dim r As String
        Dim dir As String
        r = interfaz.Location
        dir = r
        dir = System.IO.Path.GetDirectoryName(r)
        Dim xmlArchivo As New System.IO.FileInfo(dir & "\ElriVo.xml")
        Dim Doc As New XmlDocument
        Doc.Load(xmlArchivo.FullName)
        For Each nodo As XmlNode In Doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoCompras" Then
                    ' A minimized window is stored as "0", the same as Normal.
                    If WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1" Then nodo.Attributes.GetNamedItem("value").Value = Color1
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2" Then nodo.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        ' Save rewrites the whole document, but nodes whose key matches none of the three are
        ' written back unchanged.
        Doc.Save(xmlArchivo.FullName)
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, not controls nested in containers, and matches
    ''' on the exact runtime type name, so a subclass with another name is not styled. Every direct
    ''' child gets Salir on KeyPress whatever its type.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim NewSentFuncion As New Funcion.Funcion
        Dim unafuente As Single, unafuente2 As Single, unafuente3 As Single, unafuente4 As Single, otraconfiguracionControl As Control
        ' Each configured size is raised by a quarter point; for example, a TAMANO1 of 8 gives
        ' 8.25 point text.
        unafuente = CSng(TAMANO1 + 0.25)
        unafuente2 = CSng(TAMANO2 + 0.25)
        unafuente3 = CSng(TAMANO3 + 0.25)
        unafuente4 = CSng(TAMANO4 + 0.25)
        For Each otraconfiguracionControl In elControl.Controls
            AddHandler otraconfiguracionControl.KeyPress, AddressOf Salir
            If otraconfiguracionControl.GetType.Name = "TextBox" _
             Or otraconfiguracionControl.GetType.Name = "RadioButton" _
             Or otraconfiguracionControl.GetType.Name = "TxtConta" _
             Or otraconfiguracionControl.GetType.Name = "ComboBox" Then
                ' Input controls take the first size and colour, labels and group boxes the
                ' second, check boxes the first size with the fourth colour, and buttons the third
                ' size and colour.
                otraconfiguracionControl.Font = New Font("Microsoft Sans Serif", unafuente, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The configured colour value is split into its red, green and blue parts by the
                ' helper and rebuilt with FromArgb.
                otraconfiguracionControl.ForeColor = Color.FromArgb(NewSentFuncion.ColorRed(CONCOLOR1), NewSentFuncion.ColorGreen(CONCOLOR1), NewSentFuncion.ColorBlue(CONCOLOR1))
            End If
            If otraconfiguracionControl.GetType.Name = "Label" Or otraconfiguracionControl.GetType.Name = "GroupBox" Then
                otraconfiguracionControl.Font = New Font("Microsoft Sans Serif", unafuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                otraconfiguracionControl.ForeColor = Color.FromArgb(NewSentFuncion.ColorRed(CONCOLOR2), NewSentFuncion.ColorGreen(CONCOLOR2), NewSentFuncion.ColorBlue(CONCOLOR2))
            End If
            If otraconfiguracionControl.GetType.Name = "CheckBox" Then
                otraconfiguracionControl.Font = New Font("Microsoft Sans Serif", unafuente, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                otraconfiguracionControl.ForeColor = Color.FromArgb(NewSentFuncion.ColorRed(CONCOLOR4), NewSentFuncion.ColorGreen(CONCOLOR4), NewSentFuncion.ColorBlue(CONCOLOR4))
            End If
            If otraconfiguracionControl.GetType.Name = "Button" Then
                otraconfiguracionControl.Font = New Font("Microsoft Sans Serif", unafuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                otraconfiguracionControl.ForeColor = Color.FromArgb(NewSentFuncion.ColorRed(CONCOLOR3), NewSentFuncion.ColorGreen(CONCOLOR3), NewSentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Attached to every direct child by AsignarEventos, so Esc closes the form from any of them;
    ''' Keys.Escape has the value 27, the same as the Esc character code.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' "0" means nothing to show, so the helpers used in the Validated handlers can return "0"
        ' when there is no message. Any other text, including an empty string, is put in the
        ' popup, and all of its properties are reassigned on each call.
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
    ''' Empties the ten criteria boxes and the eight description labels, then fills the to-date with
    ''' today, so a cleared form filters movements up to today.
    ''' </summary>
    Sub Limpiar()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label25.Text = ""
        Label27.Text = ""
        TextBox16.Text = Now.ToShortDateString
    End Sub
    Sub texto()
        Label2.Text = "Desde Codigo Producto"
        Label9.Text = "Hasta Codigo Producto"

        ' The captions take PRODUCTO1, PRODUCTO2 and PRODUCTO3 as they are when texto runs.
        Label4.Text = "Desde " & PRODUCTO1
        Label12.Text = "Hasta " & PRODUCTO1

        Label5.Text = "Desde " & PRODUCTO2
        Label13.Text = "Hasta " & PRODUCTO2

        Label26.Text = "Desde " & PRODUCTO3
        Label14.Text = "Hasta " & PRODUCTO3

        Label8.Text = "Desde Fecha Movimiento"
        Label15.Text = "Hasta Fecha Movimiento"

        ' The ampersand makes the next letter an Alt accelerator, so Alt+M runs Mostrar and Alt+L
        ' runs Limpiar.
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    ''' <summary>
    ''' Styling comes first, then clearing, then captions. Configuraciones runs last, so the saved
    ''' window state and colours override the designer values, and an exception in it ends Load with
    ''' the other steps already done.
    ''' </summary>
    Private Sub FichaArticulo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Sets the shared search values and opens BuscarCodigo modally; only an OK result updates
    ''' campo_clave_tablas.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim BuscarOtraFamilia As New BuscarCodigo
        ' Reset before the dialog opens, so a cancelled search yields "0" rather than the previous
        ' pick.
        campo_clave_tablas = 0
        ' These shared values are assigned before ShowDialog and are not set here again
        ' afterwards, so each search call must set all four of them.
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        BuscarOtraFamilia.Text = nombre_tabla
        BuscarOtraFamilia.ShowDialog()
        If BuscarOtraFamilia.DialogResult = DialogResult.OK Then
            Dim resultadoBuscar As parametros = BuscarOtraFamilia.ResultadoBusqueda
            campo_clave_tablas = resultadoBuscar.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here once
        ' its result has been read.
        BuscarOtraFamilia.Dispose()
    End Sub
    ''' <summary>
    ''' Enter moves to the upper product bound. '*' opens the product search, binds the box to the
    ''' chosen product and shows its description in Label10.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox4.Focus()
        If KeyAscii = 42 Then
            Dim dataset_buscar As New DataSet
            buscar_producto()
            ' Old bindings are removed first, because adding a second binding to the same Text
            ' property throws.
            TextBox3.DataBindings.Clear()
            dataset_buscar.Dispose()
            dataset_buscar.Clear()
            dataset_buscar = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", dataset_buscar, "Table" & ".NUMCODIGO"))
            Label10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            ' A description of "0", as after a cancelled search, is shown as a blank label.
            If Label10.Text = "0" Then
                Label10.Text = ""
            End If
            ' Marking the key handled keeps the '*' itself from being typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox3 for the upper product bound, filling Label11; Enter moves to the family
    ''' from-box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 42 Then
            Dim dataset_buscar As New DataSet
            buscar_producto()
            TextBox4.DataBindings.Clear()
            dataset_buscar.Dispose()
            dataset_buscar.Clear()
            dataset_buscar = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", dataset_buscar, "Table" & ".NUMCODIGO"))
            Label11.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label11.Text = "0" Then
                Label11.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Family lower bound. '*' searches FAMILIA, binds the box and fills Label19; Enter moves to
    ''' TextBox8.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox8.Focus()
        If KeyAscii = 42 Then
            Dim dataset_buscar As New DataSet
            buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 2)
            TextBox7.DataBindings.Clear()
            dataset_buscar.Dispose()
            dataset_buscar.Clear()
            dataset_buscar = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", dataset_buscar, "Table" & ".NUMCODIGO"))
            Label19.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            If Label19.Text = "0" Then
                Label19.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Family upper bound, following the same steps as TextBox7 but filling Label20; Enter moves to
    ''' the line from-box.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 42 Then
            Dim dataset_buscar As New DataSet
            buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 2)
            TextBox8.DataBindings.Clear()
            dataset_buscar.Dispose()
            dataset_buscar.Clear()
            dataset_buscar = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", dataset_buscar, "Table" & ".NUMCODIGO"))
            Label20.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            If Label20.Text = "0" Then
                Label20.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Line lower bound. '*' searches LINEA, binds the box and fills Label21; Enter moves to
    ''' TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox10.Focus()
        If KeyAscii = 42 Then
            Dim dataset_buscar As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 2)
            TextBox9.DataBindings.Clear()
            dataset_buscar.Dispose()
            dataset_buscar.Clear()
            dataset_buscar = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            TextBox9.DataBindings.Add(New Binding("Text", dataset_buscar, "Table" & ".NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Line upper bound, filling Label22; Enter moves to the rubro from-box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox11.Focus()
        If KeyAscii = 42 Then
            Dim dataset_buscar As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 2)
            TextBox10.DataBindings.Clear()
            dataset_buscar.Dispose()
            dataset_buscar.Clear()
            dataset_buscar = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            TextBox10.DataBindings.Add(New Binding("Text", dataset_buscar, "Table" & ".NUMCODIGO"))
            Label22.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            If Label22.Text = "0" Then
                Label22.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Rubro lower bound. '*' searches RUBRO, binds the box and fills Label25; Enter moves to
    ''' TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox12.Focus()
        If KeyAscii = 42 Then
            Dim dataset_buscar As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 2)
            TextBox11.DataBindings.Clear()
            dataset_buscar.Dispose()
            dataset_buscar.Clear()
            dataset_buscar = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            TextBox11.DataBindings.Add(New Binding("Text", dataset_buscar, "Table" & ".NUMCODIGO"))
            Label25.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            If Label25.Text = "0" Then
                Label25.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Rubro upper bound, filling Label27; Enter moves to the from-date.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            Dim dataset_buscar As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 2)
            TextBox12.DataBindings.Clear()
            dataset_buscar.Dispose()
            dataset_buscar.Clear()
            dataset_buscar = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            TextBox12.DataBindings.Add(New Binding("Text", dataset_buscar, "Table" & ".NUMCODIGO"))
            Label27.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            If Label27.Text = "0" Then
                Label27.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Filters typing in the from-date, inserts separators as digits arrive, and fills in today
    ''' when '*' is pressed.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strValidChars As Object
        ' Allowed keys are the slash, the digits, Backspace, Enter, space and '*'; any other key
        ' is dropped.
        strValidChars = "/0123456789" & vbBack & vbCr & " *"
        ' InStr is 1-based and returns 0 when the character is absent. KeyAscii is then set to 0,
        ' and the check at the end marks the key handled so it never reaches the box.
        If InStr(strValidChars, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            ' The slash is appended before the typed digit lands; for example, with "12" already
            ' in the box, typing 0 gives "12/0". The check uses the text length, not the caret
            ' position.
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
                TextBox15.AppendText("/")
            End If
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
            ' Replaces the whole text with today's short date and swallows the '*'.
            If KeyAscii = 42 Then
                TextBox15.Text = Now.ToShortDateString
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same rules as the from-date; Enter here moves focus to the Mostrar button.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strValidChars As Object
        strValidChars = "/0123456789" & vbBack & vbCr & " *"
        If InStr(strValidChars, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
                TextBox16.AppendText("/")
            End If
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
            If KeyAscii = 42 Then
                TextBox16.Text = Now.ToShortDateString
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down move through the ten criteria boxes as a ring: 3, 4, 7, 8, 9, 10, 11, 12, 15,
    ''' 16, then back to 3.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()

        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from the last box wraps to the first, matching Up from TextBox3.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Nothing is built unless every check passes. ArmarCondicion and ArmarOrden must run before
    ''' FichaArticulo so that it sees this run's criteria.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            FichaArticulo()
        End If
    End Sub
    Private Sub ArmarCondicion()
        ' All five fragments are cleared first, so criteria removed since the last run do not
        ' carry over.
        condiciones = ""
        condicioncompra = ""
        condicionOrdenPro = ""
        condicionventa = ""
        condiciontranferencia = ""
        ' Each pair gives one of three shapes: both set gives a closed range, only the from-box
        ' gives ">=", only the to-box gives "<=". For example, from "A1" with an empty to-box adds
        ' "AND  P.CODIGOBARRA >= 'A1' ". Single quotes are doubled so the text stays inside its
        ' literal.
        If TextBox3.Text.Trim.Length <> 0 And
   TextBox4.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND  P.CODIGOBARRA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "

        If TextBox3.Text.Trim.Length <> 0 And
   TextBox4.Text.Trim.Length = 0 Then condiciones = condiciones & "AND  P.CODIGOBARRA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "

        If TextBox3.Text.Trim.Length = 0 And
   TextBox4.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND  P.CODIGOBARRA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "

        ' Family, line and rubro follow the same three-case pattern on the F, L and R aliases,
        ' with the values quoted as text.
        If TextBox7.Text.Trim.Length <> 0 And
    TextBox8.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' AND F.NUMFAMILIA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "

        If TextBox7.Text.Trim.Length <> 0 And
   TextBox8.Text.Trim.Length = 0 Then condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "

        If TextBox7.Text.Trim.Length = 0 And
   TextBox8.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND F.NUMFAMILIA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "


        If TextBox9.Text.Trim.Length <> 0 And
   TextBox10.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND L.NUMLINEA >= '" & TextBox9.Text.Trim.Replace("'", "''") & "' AND L.NUMLINEA <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "

        If TextBox9.Text.Trim.Length <> 0 And
   TextBox10.Text.Trim.Length = 0 Then condiciones = condiciones & "AND L.NUMLINEA >= '" & TextBox9.Text.Trim.Replace("'", "''") & "' "

        If TextBox9.Text.Trim.Length = 0 And
   TextBox10.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND L.NUMLINEA <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "


        If TextBox11.Text.Trim.Length <> 0 And
   TextBox12.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextBox11.Text.Trim.Replace("'", "''") & "' AND R.NUMRUBRO <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "

        If TextBox11.Text.Trim.Length <> 0 And
   TextBox12.Text.Trim.Length = 0 Then condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextBox11.Text.Trim.Replace("'", "''") & "' "

        If TextBox11.Text.Trim.Length = 0 And
   TextBox12.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND R.NUMRUBRO <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "


        ' The untrimmed date text goes into CAST as a literal. By this point Validaciones has
        ' rewritten it with CDate, so it is in the short date form of the current culture; how the
        ' database reads it depends on its own date settings.
        If TextBox15.Text.Trim.Length > 0 Then
            condicioncompra = " AND C.FECHACOMPRA >= CAST('" & TextBox15.Text.Replace("'", "''") & "' AS DATETIME)"
            condicionOrdenPro = " AND C.FECHAOP >= CAST('" & TextBox15.Text.Replace("'", "''") & "' AS DATETIME)"
            condicionventa = " AND V.FECHAVENTA >= CAST('" & TextBox15.Text.Replace("'", "''") & "' AS DATETIME)"
            condiciontranferencia = " AND T.FECHATRANSFERENCIA >= CAST('" & TextBox15.Text.Replace("'", "''") & "' AS DATETIME)"
        End If
        ' With only the to-date set, each fragment holds just the "<=" test; with both set, the
        ' "<=" test follows the ">=" test.
        If TextBox16.Text.Trim.Length > 0 Then
            condicioncompra = condicioncompra & " AND C.FECHACOMPRA <= CAST('" & TextBox16.Text.Replace("'", "''") & "' AS DATETIME)"
            condicionOrdenPro = condicionOrdenPro & " AND C.FECHAOP <= CAST('" & TextBox16.Text.Replace("'", "''") & "' AS DATETIME)"
            condicionventa = condicionventa & " AND V.FECHAVENTA <= CAST('" & TextBox16.Text.Replace("'", "''") & "' AS DATETIME)"
            condiciontranferencia = condiciontranferencia & " AND T.FECHATRANSFERENCIA <= CAST('" & TextBox16.Text.Replace("'", "''") & "' AS DATETIME)"
        End If
    End Sub
    ''' <summary>
    ''' Only clears orden; it keeps the same call order as the other builders.
    ''' </summary>
    Sub ArmarOrden()
        orden = ""

    End Sub
    ''' <summary>
    ''' Checks run in order: family, line, rubro, product, then dates. The first failure shows a
    ''' message, focuses the offending box and returns False, so later checks are skipped.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox7.Text.Trim.Length <> 0 And
   TextBox8.Text.Trim.Length <> 0 Then
            ' This compares the texts as strings, not numbers; for example, "9" > "10" is True
            ' because '9' sorts after '1'.
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And
       TextBox10.Text.Trim.Length <> 0 Then

            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If

        End If
        If TextBox11.Text.Trim.Length <> 0 And
   TextBox12.Text.Trim.Length <> 0 Then
            If TextBox11.Text > TextBox12.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And
   TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        ' Each non-empty date is parsed and written back, so later steps and ArmarCondicion see
        ' normalized text.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    ' CDate throws on text it cannot read, and the Catch turns that into a
                    ' message. Assigning the Date back to Text converts it to a short date string.
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch VarError As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                Finally
                End Try
            End If
            If TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch VarError As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If
            ' The order check only runs when both dates are present, and both parsed above; equal
            ' dates pass.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If

        End If
        Return True
    End Function


    ''' <summary>
    ''' Each criteria box, on losing focus, refreshes its description label and rechecks its pair;
    ''' both helper results go to Mensaje, which shows nothing for "0".
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label10, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        ' The pair check always receives both boxes, so editing either bound rechecks the whole
        ' range.
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label11, "PRODUCTOACTIVO= 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))

    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))

    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))

    End Sub
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))

    End Sub
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))

    End Sub

    ''' <summary>
    ''' Leaving the from-date with text that IsDate rejects clears the box and warns, so
    ''' Validaciones then sees an empty from-date and no lower bound is built.
    ''' </summary>
    Private Sub TextBox15_Validated(sender As Object, e As EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                If IsDate(TextBox15.Text) Then
                    TextBox15.Text = CDate(TextBox15.Text)
                Else
                    ' The text is cleared before the message, so the box is already empty when the
                    ' popup appears.
                    TextBox15.Text = ""
                    Mensaje("La fecha esta mal escrita")
                End If
            Catch VarError As Exception
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same handling for the to-date, and it can empty the default that Limpiar puts there.
    ''' </summary>
    Private Sub TextBox16_Validated(sender As Object, e As EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                If IsDate(TextBox16.Text) Then
                    TextBox16.Text = CDate(TextBox16.Text)
                Else
                    TextBox16.Text = ""
                    Mensaje("La fecha esta mal escrita")
                End If
            Catch VarError As Exception
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the product search with a richer listing than buscar_tabla: the joined text comes from
    ''' several tables, and the pick is returned through campo_clave_tablas.
    ''' </summary>
    Sub buscar_producto()
        Dim BuscarOtraFamilia As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        ' Reset so a cancelled search returns "0", as in buscar_tabla.
        campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        ' Rows are listed as "product - rubro - colour - size", with ISNULL turning a missing
        ' rubro, colour or size into an empty part instead of making the whole text null.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        ' The inner join on RUBRO lists only products that have a matching rubro; COLOR and TALLE
        ' are outer joins matched by number and company, so products without them still appear.
        NombretablaBus = "PRODUCTOS P " _
         & "INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO " _
         & "LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA " _
         & "LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        ' Limits the search to active products, with the company condition ending at "=".
        BuscarOtraFamilia.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        BuscarOtraFamilia.Text = "PRODUCTOS"
        BuscarOtraFamilia.ShowDialog()
        If BuscarOtraFamilia.DialogResult = DialogResult.OK Then
            Dim resultadoBuscar As parametros = BuscarOtraFamilia.ResultadoBusqueda
            campo_clave_tablas = resultadoBuscar.CodBuscar
        End If
        BuscarOtraFamilia.Dispose()
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
End Class
End Namespace
