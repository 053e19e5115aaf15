' A Windows Forms screen collects report criteria as from/to ranges for branch, product barcode,
' family, line, rubro and sale date. The Mostrar button checks the ranges, turns them into an SQL
' condition string and then calls StockPorLocal. In any range box, '*' opens the BuscarCodigo
' lookup dialog. The chosen key lands in the shared field campo_clave_tablas, which is then used
' to bind the box and fill its description label. Enter and the arrow keys move focus around a
' fixed ring of boxes. Window state and the two gradient colours are read from ElriVo.xml on load
' and written back on closing.
Namespace stock
Partial Public Class VentasPorLocal
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes()
    ''' <summary>
    ''' Helper used by every lookup on this form: it loads the bound DataSets and the description
    ''' labels, and produces the range messages that are passed to Mensaje.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion()
    ''' <summary>
    ''' WHERE fragment rebuilt by ArmarCondicion on each Mostrar click. Empty means no filter. Every
    ''' clause it holds starts with "AND " and ends with a space, so clauses join by simple
    ''' concatenation.
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' Order fragment; ArmarOrden only ever resets it to an empty string.
    ''' </summary>
    Private orden As String = ""
    Private existencia As Long = 0
    Private costo As Long = 0
    ''' <summary>
    ''' Key picked in the most recent lookup dialog. Both lookup methods and Limpiar set it to 0
    ''' first, so after a cancelled dialog it is still 0. The '*' handlers then query and describe
    ''' with that value, and blank any description that comes back as "0".
    ''' </summary>
    Private campo_clave_tablas As String
    Private moneda_informe As Long = 0

    Private ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet

    ''' <summary>
    ''' Colour names written to ElriVo.xml on closing; they are assigned only in ColorChanged.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Repaints so the gradient uses the new colour, then records both colour names, for example
    ''' "Red", for Linea_Closing to persist.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a plain background. The empty Catch swallows any drawing error so painting never
    ''' throws. Finally disposes the brush whether or not the fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim linearBrush As System.Drawing.Brush

        Try
            linearBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linearBrush, ClientRectangle)
        Catch
        Finally
            If Not linearBrush Is Nothing Then linearBrush.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' The gradient depends on ClientRectangle, so a full repaint on every resize stretches it to
    ''' the new size.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Only "add" entries under
    ''' configuration/Usuario are read, by their key and value attributes. A value of "1" maximises
    ''' the window, and any other value leaves it normal.
    ''' </summary>
    Public Sub Configuraciones()
        Dim dirApp As System.Reflection.Assembly
        Dim rutaApp As String
        Dim RutaCliente As String

        dirApp = System.Reflection.Assembly.GetExecutingAssembly()
        rutaApp = dirApp.Location
        RutaCliente = rutaApp
        RutaCliente = System.IO.Path.GetDirectoryName(rutaApp)

        ' The file is looked for beside the executing assembly. If it is missing or malformed,
        ' Load throws and the exception leaves this method, which is called from the form's Load
        ' handler.
        Dim fl As New IO.FileInfo(RutaCliente & "\ElriVo.xml")
        Dim xmlConfigDocument As New Xml.XmlDocument
        xmlConfigDocument.Load(fl.FullName)

        ' XmlNode.Item returns Nothing when either element is absent, and the For Each then fails
        ' on a null collection.
        For Each nodo As Xml.XmlNode In xmlConfigDocument.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoCompras" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1" Then
                    ' Color.FromName resolves known colour names such as "Red". A known colour
                    ' saved by Linea_Closing through Color.Name therefore reads back as the same
                    ' colour.
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current window state and the two colour names back into the ElriVo.xml entries
    ''' that Configuraciones reads, then saves the file. A maximised window is stored as "1" and any
    ''' other state as "0". Only existing "add" entries are changed; a key absent from the file is
    ''' not created.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim dirApp As System.Reflection.Assembly
        Dim rutaApp As String
        Dim RutaCliente As String

        dirApp = System.Reflection.Assembly.GetExecutingAssembly()
        rutaApp = dirApp.Location
        RutaCliente = rutaApp
        RutaCliente = System.IO.Path.GetDirectoryName(rutaApp)

        Dim fl As New IO.FileInfo(RutaCliente & "\ElriVo.xml")
        Dim xmlConfigDocument As New Xml.XmlDocument
        xmlConfigDocument.Load(fl.FullName)

        For Each nodo As Xml.XmlNode In xmlConfigDocument.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoCompras" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If


                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Saving overwrites the file in place, so the next Configuraciones call on load sees these
        ' values.
        xmlConfigDocument.Save(fl.FullName)
    End Sub

    ''' <summary>
    ''' Styles the direct children of elControl and hooks Salir to each one's KeyPress, so Escape
    ''' closes the form from any of them. Only elControl.Controls is walked, without recursion, so
    ''' controls nested inside a GroupBox or panel are neither styled nor hooked. Matching uses the
    ''' exact runtime type name, so a subclass with a different name is skipped.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim objfuncion As New Funcion.Funcion()

        Dim TamLetra As Single

        ' Each configured size gets 0.25 point added. For example, a TAMANO1 of 8 gives 8.25 pt
        ' for text boxes, radio buttons, TxtConta, combo boxes and check boxes.
        TamLetra = CDbl(Principal.TAMANO1) + 0.25

        Dim TamLetra2 As Single
        Dim TamLetra3 As Single
        Dim TamLetra4 As Single
        TamLetra2 = CDbl(Principal.TAMANO2) + 0.25
        TamLetra3 = CDbl(Principal.TAMANO3) + 0.25
        TamLetra4 = CDbl(Principal.TAMANO4) + 0.25

        Dim cont As Control
        For Each cont In elControl.Controls
            AddHandler cont.KeyPress, AddressOf Salir
            ' Input controls get size 1 and colour 1; labels and group boxes get size 2 and colour
            ' 2; check boxes get size 1 with colour 4; buttons get size 3 with colour 3.
            If cont.GetType.Name = "TextBox" Or cont.GetType.Name = "RadioButton" Or cont.GetType.Name = "TxtConta" Or cont.GetType.Name = "ComboBox" Then
                cont.Font = New Font("Microsoft Sans Serif", TamLetra, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The colour is built from the ColorRed, ColorGreen and ColorBlue results, each
                ' cast to Byte. Each result must fall in 0 to 255, or the cast throws an overflow
                ' error.
                cont.ForeColor = Color.FromArgb(CType(objfuncion.ColorRed(Principal.CONCOLOR1), Byte), CType(objfuncion.ColorGreen(Principal.CONCOLOR1), Byte), CType(objfuncion.ColorBlue(Principal.CONCOLOR1), Byte))
            End If
            If cont.GetType.Name = "Label" Or cont.GetType.Name = "GroupBox" Then
                cont.Font = New Font("Microsoft Sans Serif", TamLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cont.ForeColor = Color.FromArgb(CType(objfuncion.ColorRed(Principal.CONCOLOR2), Byte), CType(objfuncion.ColorGreen(Principal.CONCOLOR2), Byte), CType(objfuncion.ColorBlue(Principal.CONCOLOR2), Byte))

            End If
            If cont.GetType.Name = "CheckBox" Then
                cont.Font = New Font("Microsoft Sans Serif", TamLetra, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cont.ForeColor = Color.FromArgb(CType(objfuncion.ColorRed(Principal.CONCOLOR4), Byte), CType(objfuncion.ColorGreen(Principal.CONCOLOR4), Byte), CType(objfuncion.ColorBlue(Principal.CONCOLOR4), Byte))

            End If
            If cont.GetType.Name = "Button" Then
                cont.Font = New Font("Microsoft Sans Serif", TamLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cont.ForeColor = Color.FromArgb(CType(objfuncion.ColorRed(Principal.CONCOLOR3), Byte), CType(objfuncion.ColorGreen(Principal.CONCOLOR3), Byte), CType(objfuncion.ColorBlue(Principal.CONCOLOR3), Byte))

            End If
        Next

    End Sub
#Region " Metodos y funciones"
    ''' <summary>
    ''' KeyPress handler that AsignarEventos attaches to every direct child; character 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Callers pass the results of sentFuncion's range helpers straight in. The string "0"
    ''' therefore acts as the no-message value and shows no popup.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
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
    ''' Resets every criterion box and description label, sets the lookup key back to 0, and returns
    ''' focus to the first branch box. It runs on load and from the Limpiar button. CheckBox3 and
    ''' any bindings added by '*' lookups are left as they are.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox5.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label25.Text = ""
        Label27.Text = ""
        campo_clave_tablas = 0
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips. The product-group labels take their names from
    ''' Principal.PRODUCTO1 to PRODUCTO3, so Label4 reads "Desde " followed by PRODUCTO1. The
    ''' '&amp;' makes Alt+M and Alt+L the button accelerators.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Desde Sucursal"
        Label3.Text = "Hasta Sucursal"
        Label2.Text = "Desde Codigo Producto"
        Label9.Text = "Hasta Codigo Producto"
        Label4.Text = "Desde " & Principal.PRODUCTO1
        Label12.Text = "Hasta " & Principal.PRODUCTO1
        Label5.Text = "Desde " & Principal.PRODUCTO2
        Label13.Text = "Hasta " & Principal.PRODUCTO2
        Label26.Text = "Desde " & Principal.PRODUCTO3
        Label14.Text = "Hasta " & Principal.PRODUCTO3
        Label8.Text = "Desde Fecha"
        Label15.Text = "Hasta Fecha"
        CheckBox3.Text = "TODOS"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
#End Region

    ''' <summary>
    ''' Order matters. Styling and Escape hooks come first, then clearing (which focuses TextBox1),
    ''' then captions. Configuraciones runs last, so the window state and colours from ElriVo.xml
    ''' are applied last.
    ''' </summary>
    Private Sub FichaArticulo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
#Region "Metodos"
    ''' <summary>
    ''' Puts the table name and its description, key and number column names on the shared Principal
    ''' fields, then shows BuscarCodigo modally with the table name as its title. On OK the chosen
    ''' key goes into campo_clave_tablas; any other result leaves the 0 set at the start. The dialog
    ''' is disposed here because a form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim BuscarCodigo As New BuscarCodigo()
        campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        BuscarCodigo.Text = nombre_tabla
        BuscarCodigo.ShowDialog()
        If BuscarCodigo.DialogResult = DialogResult.OK Then
            Dim resultadoBuscarCodigo As parametros = BuscarCodigo.ResultadoBusqueda
            campo_clave_tablas = resultadoBuscarCodigo.CodBuscar
        End If
        BuscarCodigo.Dispose()
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox2. '*' (42) opens the branch lookup, rebinds the box's Text to the
    ''' NUMCODIGO column of the returned DataSet's "Table", and shows the branch description in
    ''' Label6. The old binding must be cleared first, since adding a second binding for Text on the
    ''' same control throws.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            Me.buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            Me.TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ' The query uses the key from the dialog and the company code. The box text then comes
            ' from the bound NUMCODIGO value, not from typing.
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Me.Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label6.Text = "0" Then Me.Label6.Text = ""
            ' Marks '*' handled so the asterisk itself is not typed into the box after the binding
            ' has set its text.
            e.Handled = True
        End If
        ' A NUL character is discarded as well.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as TextBox1 for the upper branch bound: Enter goes to TextBox3 and the
    ''' description lands in Label7.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            Me.buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            Me.TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Me.Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label7.Text = "0" Then Me.Label7.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower product bound. Unlike the table lookups, it uses buscar_producto and passes
    ''' CODIGOBARRA as the bound column with CODPRODUCTO as the key column. The box therefore fills
    ''' from the barcode column while campo_clave_tablas holds the dialog's key.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            Me.buscar_producto()
            Me.TextBox3.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Me.Label10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label10.Text = "0" Then Me.Label10.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper product bound, the same as TextBox3 but with Label11; Enter moves on to TextBox7, the
    ''' first family box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            Me.buscar_producto()
            Me.TextBox4.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Me.Label11.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label11.Text = "0" Then Me.Label11.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower family bound through the FAMILIA table; the trailing 2 is passed as ordenbusqueda.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            Me.buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 2)
            Me.TextBox7.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Me.Label19.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label19.Text = "0" Then Me.Label19.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper family bound, paired with TextBox7, with its description in Label20.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            Me.buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 2)
            Me.TextBox8.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Me.Label20.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label20.Text = "0" Then Me.Label20.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower line bound through the LINEA table, with its description in Label21.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            Me.buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 2)
            Me.TextBox9.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Me.Label21.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label21.Text = "0" Then Me.Label21.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper line bound, paired with TextBox9, with its description in Label22.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            Me.buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 2)
            Me.TextBox10.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Me.Label22.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label22.Text = "0" Then Me.Label22.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower rubro bound through the RUBRO table, with its description in Label25.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox12.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            Me.buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 2)
            Me.TextBox11.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Me.Label25.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label25.Text = "0" Then Me.Label25.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper rubro bound; Enter continues into the date boxes at TextBox15.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            Me.buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 2)
            Me.TextBox12.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Me.Label27.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label27.Text = "0" Then Me.Label27.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Arrow keys cycle focus through the same ring as Enter. Up from the first branch box wraps to
    ''' TextBox5, the last date box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox2.Focus()
            Case Keys.Up : TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox3.Focus()
            Case Keys.Up : TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox4.Focus()
            Case Keys.Up : TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox7.Focus()
            Case Keys.Up : TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox8.Focus()
            Case Keys.Up : TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox9.Focus()
            Case Keys.Up : TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox10.Focus()
            Case Keys.Up : TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox11.Focus()
            Case Keys.Up : TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox12.Focus()
            Case Keys.Up : TextBox10.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down continues into the first date box, TextBox15.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox15.Focus()
            Case Keys.Up : TextBox11.Focus()
        End Select
    End Sub
#End Region
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Runs only when the range checks pass. condiciones and orden are rebuilt from the boxes on
    ''' every click, so StockPorLocal is always called after both fields are current.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            Me.StockPorLocal()
        End If
    End Sub
    ''' <summary>
    ''' Trims the box and doubles single quotes so the value can sit inside a '...' SQL literal. For
    ''' example, A'B becomes A''B.
    ''' </summary>
    Private Function ValorTexto(ByVal caja As TextBox) As String
        Return caja.Text.Trim.Replace("'", "''")
    End Function
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                ' Values are compared as quoted strings against columns with the aliases S, P, F,
                ' L, R and V.
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & ValorTexto(TextBox1) & "' AND S.NUMSUCURSAL <= '" & ValorTexto(TextBox2) & "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & ValorTexto(TextBox1) & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & ValorTexto(TextBox2) & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= '" & ValorTexto(TextBox3) & "' AND P.CODIGOBARRA <= '" & ValorTexto(TextBox4) & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= '" & ValorTexto(TextBox3) & "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA <= '" & ValorTexto(TextBox4) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA >= '" & ValorTexto(TextBox7) & "' AND F.NUMFAMILIA <= '" & ValorTexto(TextBox8) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA >= '" & ValorTexto(TextBox7) & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA <= '" & ValorTexto(TextBox8) & "' "
            End If
            If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & ValorTexto(TextBox9) & "' AND L.NUMLINEA <= '" & ValorTexto(TextBox10) & "' "
            End If
            If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & ValorTexto(TextBox9) & "' "
            End If
            If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA <= '" & ValorTexto(TextBox10) & "' "
            End If
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & ValorTexto(TextBox11) & "' AND R.NUMRUBRO <= '" & ValorTexto(TextBox12) & "' "
            End If
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & ValorTexto(TextBox11) & "' "
            End If
            If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO <= '" & ValorTexto(TextBox12) & "' "
            End If
            ' Dates reach the server as text inside CAST(... AS DATETIME), so the server's date
            ' settings decide how a dd/mm/yyyy string is read. BETWEEN includes both ends.
            If TextBox15.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND V.FECHAVENTA BETWEEN CAST('" & ValorTexto(TextBox15) & "' AS DATETIME) AND CAST('" & ValorTexto(TextBox5) & "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & ValorTexto(TextBox15) & "'AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" & ValorTexto(TextBox5) & "' AS DATETIME) "
            End If
        End If
    End Sub
    ''' <summary>
    ''' A separate step, so cmdMostrar_Click always resets orden before the report call; it adds no
    ''' ordering.
    ''' </summary>
    Public Sub ArmarOrden()
        orden = ""
    End Sub
    ''' <summary>
    ''' Rejects a from value greater than its to value for the branch, family, line and product
    ''' pairs. It shows a popup, focuses the offending to box, and stops at the first failing pair.
    ''' The comparison is on the raw text, so a from of "05" against a to of "03" fails. Rubro and
    ''' date pairs are not checked here; the lower date is checked in TextBox15_Validated.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If (TextBox1.Text > TextBox2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If (TextBox7.Text > TextBox8.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If (TextBox9.Text > TextBox10.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If (TextBox3.Text > TextBox4.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' After the box is left, fills Label6 with the branch description and shows any message from
    ''' the range check on the pair. Mensaje silences a "0" result from either helper.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The column argument carries a "PRODUCTOACTIVO = 1 AND " prefix, the same active-product
        ' filter that buscar_producto gives the dialog.
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label10, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label11, "PRODUCTOACTIVO= 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    ''' <summary>
    ''' Product lookup: like buscar_tabla, but the table is a join, so the list can show product,
    ''' rubro, colour and talle together. Colour and talle are LEFT OUTER joins, so ISNULL turns a
    ''' missing one into an empty string. A product without a colour therefore shows as "name -
    ''' rubro -  - talle". The where text ends at "P.CODEMPRESA =" and is handed to BuscarCodigo as
    ''' it stands.
    ''' </summary>
    Public Sub buscar_producto()
        Dim BuscarCodigo As New BuscarCodigo()
        Dim Funcion As New Funcion.Funcion
        campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        BuscarCodigo.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        BuscarCodigo.Text = "PRODUCTOS"
        BuscarCodigo.ShowDialog()
        If BuscarCodigo.DialogResult = DialogResult.OK Then
            Dim resultadoBuscarCodigo As parametros = BuscarCodigo.ResultadoBusqueda
            campo_clave_tablas = resultadoBuscarCodigo.CodBuscar
        End If
        BuscarCodigo.Dispose()
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
    ''' <summary>
    ''' Date entry for the lower bound. Only slash, digits, '*', backspace, Enter and space pass;
    ''' any other key sets KeyAscii to 0 and is discarded at the end.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim validos As Object = "/0123456789*" & Chr(8) & Chr(13) & " "
        If InStr(validos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' A slash is appended when the text is 2 or 5 characters long and the key is a
            ' digit. Typing 1, 2, 3 therefore gives "12/3", and with MaxLength 10 the box
            ' fills to a dd/mm/yyyy shape.
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
                TextBox15.AppendText("/")
            End If
            ' Enter moves to the upper date box. '*' replaces the text with today's short date and
            ' swallows the asterisk.
            If KeyAscii = 13 Then TextBox5.Focus()
            If KeyAscii = 42 Then
                ' ToShortDateString follows the current culture, so the inserted date matches what
                ' CDate reads back in TextBox15_Validated.
                TextBox15.Text = Now.ToShortDateString
                Mensaje("Fecha de hoy cargada como fecha hasta")
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox5.Focus()
            Case Keys.Up : TextBox12.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from the last box wraps to TextBox1, closing the focus ring.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Down : TextBox1.Focus()
            Case Keys.Up : TextBox15.Focus()
        End Select
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
    ''' <summary>
    ''' Same key filter and automatic slash as TextBox15, but Enter jumps straight to the Mostrar
    ''' button.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim validos As Object = "/0123456789*" & Chr(8) & Chr(13) & " "
        If InStr(validos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
                TextBox5.AppendText("/")
            End If
            If KeyAscii = 13 Then cmdMostrar.Focus()
            If KeyAscii = 42 Then
                TextBox5.Text = Now.ToShortDateString
                Mensaje("Fecha de hoy cargada como fecha hasta")
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Normalises the lower date. CDate parses the text, and assigning the Date back writes it in
    ''' the current culture's format. If the upper date is filled and earlier, a popup warns and
    ''' focus returns here. Text that CDate cannot parse, such as "31/02", falls into Catch and
    ''' shows a format message instead.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox5.Text.Trim.Length <> 0 Then
                    If (CDate(TextBox15.Text) > CDate(TextBox5.Text)) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
            End Try
        End If

    End Sub

End Class
End Namespace
