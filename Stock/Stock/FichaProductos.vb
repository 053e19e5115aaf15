' Drives a Windows Forms filter screen for a product stock report. The user fills from/to pairs
' for branch number, product barcode, FAMILIA, RUBRO and entry date, picks a stock sign, a product
' state and a currency, and then presses Mostrar. Mostrar validates the pairs, turns them into a
' string of AND clauses and passes that string with the cost flag to the report viewer. On load
' the controls are styled, cleared, given defaults and labelled, and the saved window state and
' gradient colours are read from ElriVo.xml beside the executable; on closing the same keys are
' written back. Typing * in a code box opens a lookup whose result comes back through shared
' Campo_* variables, Enter and the arrow keys move along a fixed ring of boxes, and Esc closes the
' form.
Imports System.Data
Imports System.Xml
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO

Namespace stock
''' <summary>
''' This screen collects the product record report filters, builds a SQL condition from them, and
''' keeps the window state and gradient colours in ElriVo.xml between sessions.
''' </summary>
Partial Public Class FichaProductos

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared helper instance used by the handlers below for lookups, the default currency, rates
    ''' and range descriptions.
    ''' </summary>
    Private Funcion As New Funcion.Funcion
    Private Informes As New SentInformes.Informes
    ''' <summary>
    ''' The AND-clause string that ArmarCondicion rebuilds on each Mostrar and
    ''' ExistenciaProductosGeneral passes to the report; empty means no extra filtering.
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' Never assigned in this class, so the report always receives an empty ordering string.
    ''' </summary>
    Private orden As String = ""
    Private existencia As Long = 0
    Private costo As Long = 0
    Private moneda_informe As Long = 0
    ''' <summary>
    ''' Colour names set only by ColorChanged and written to ElriVo.xml by _Closing under
    ''' FichaArticuloColor1 and FichaArticuloColor2.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private tipo As Byte

    ''' <summary>
    ''' Repaints so the gradient picks up the new colours, then keeps both colour names for _Closing
    ''' to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' refresh the form background when the colors change
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient over the whole client area, from
    ''' TopLeftColor at the top-left corner to BottomRightColor at the bottom-right corner. The base
    ''' class is not called, so nothing else is painted underneath.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush
        ' LinearGradientBrush throws for an empty rectangle, for example when the client area has
        ' zero height while the form is minimized. The Catch then leaves the background unpainted
        ' instead of failing the paint.
        Try
            ' create a linear gradient brush using the top/left and
            ' bottom/right colors
            br = New LinearGradientBrush( _
                  Me.ClientRectangle, _
                  TopLeftColor.Color, _
                  BottomRightColor.Color, _
                  LinearGradientMode.ForwardDiagonal)

            ' paint the form's background
            e.Graphics.FillRectangle(br, Me.ClientRectangle)

        Catch
            ' don't paint the background
        Finally
            ' Dispose frees the GDI+ brush after each paint. Without it a brush would leak on
            ' every repaint, and a repaint happens on every resize.
            If Not br Is Nothing Then
                ' dispose of the brush
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the client rectangle, so any size change makes the old
    ''' painting wrong; Refresh repaints the whole form at once.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' repaint the form when it is resized
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Called last from Load, after Limpiar and texto. It reads ElriVo.xml from the folder of the
    ''' running assembly, walks the add entries under configuration/Usuario and applies three keys.
    ''' FichaArticulo "1" maximizes the form and any other value sets it to normal;
    ''' FichaArticuloColor1 and FichaArticuloColor2 set the gradient colours by name. Keys absent
    ''' from the file leave the designer values in place.
    ''' </summary>
    Private Sub Configuraciones()
        Dim rutaActual As Reflection.Assembly
        Dim direccionActual As String
        Dim direccion As String
        rutaActual = Reflection.Assembly.GetExecutingAssembly
        direccionActual = rutaActual.Location
        direccion = direccionActual
        direccion = IO.Path.GetDirectoryName(direccionActual)
        Dim archivo As New FileInfo(direccion & "\ElriVo.xml")
        Dim doc As New XmlDocument
        ' With no resolver, loading the file does not fetch external resources such as DTDs
        ' referenced from it.
        doc.XmlResolver = Nothing
        doc.Load(archivo.FullName)
        Dim hijo As XmlNode
        ' Only elements named add are inspected; other child nodes fail the name check and are
        ' skipped.
        For Each hijo In doc.Item("configuration").Item("Usuario")
            If hijo.Name = "add" Then
                If hijo.Attributes.GetNamedItem("key").Value = "FichaArticulo" Then
                    If hijo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If hijo.Attributes.GetNamedItem("key").Value = "FichaArticuloColor1" Then Me.TopLeftColor.Color = Color.FromName(hijo.Attributes.GetNamedItem("value").Value.ToString)
                If hijo.Attributes.GetNamedItem("key").Value = "FichaArticuloColor2" Then Me.BottomRightColor.Color = Color.FromName(hijo.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in reverse. It reloads the same file and overwrites the value of the
    ''' three keys: FichaArticulo becomes "1" only when the form is maximized, so a minimized form
    ''' also saves "0", and the colour keys get the stored names. It then saves the whole document.
    ''' Keys missing from the file are not created, so those settings are not kept.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim rutaActual As Reflection.Assembly
        Dim direccionActual As String
        Dim direccion As String
        rutaActual = Reflection.Assembly.GetExecutingAssembly
        direccionActual = rutaActual.Location
        direccion = direccionActual
        direccion = IO.Path.GetDirectoryName(direccionActual)
        Dim archivo As New FileInfo(direccion & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(archivo.FullName)
        Dim hijo As XmlNode
        For Each hijo In doc.Item("configuration").Item("Usuario")
            If hijo.Name = "add" Then
                If hijo.Attributes.GetNamedItem("key").Value = "FichaArticulo" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        hijo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        hijo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If hijo.Attributes.GetNamedItem("key").Value = "FichaArticuloColor1" Then hijo.Attributes.GetNamedItem("value").Value = Color1
                If hijo.Attributes.GetNamedItem("key").Value = "FichaArticuloColor2" Then hijo.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        ' The whole file is rewritten, and every other add entry keeps the value it had when
        ' loaded above.
        doc.Save(archivo.FullName)
    End Sub

    ''' <summary>
    ''' Styles and hooks only the direct children of the given control; there is no recursion, so
    ''' controls nested inside a GroupBox or panel are not visited. Every child gets the Esc
    ''' handler. Text boxes, radio buttons, TxtConta and combos get the small size with CONCOLOR1;
    ''' labels and group boxes get the medium size with CONCOLOR2; check boxes get the small size
    ''' with CONCOLOR4; buttons get the large size with CONCOLOR3. Matching is by exact runtime type
    ''' name, so a subclass with another name keeps its designer look.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim fncFunciones As New Funcion.Funcion
        ' Each font size is the shared size setting plus a quarter point; a setting of 8 gives
        ' 8.25 points.
        Dim TamanoCHICO As Single = TAMANO1 + 0.25
        Dim TamanoMEDIANO As Single = TAMANO2 + 0.25
        Dim TamanoGRANDE As Single = TAMANO3 + 0.25
        Dim TamanoIMAGEN As Single = TAMANO4 + 0.25
        Dim ctlControl As Windows.Forms.Control
        For Each ctlControl In elControl.Controls
            AddHandler ctlControl.KeyPress, AddressOf Salir
            If ctlControl.GetType.Name = "TextBox" Or _
            ctlControl.GetType.Name = "RadioButton" Or _
            ctlControl.GetType.Name = "TxtConta" Or _
            ctlControl.GetType.Name = "ComboBox" Then
                ctlControl.Font = New Font("Microsoft Sans Serif", TamanoCHICO, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each channel goes through CType to Byte, which throws OverflowException if
                ' ColorRed, ColorGreen or ColorBlue returns a value outside 0 to 255.
                ctlControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(fncFunciones.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(fncFunciones.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(fncFunciones.ColorBlue(CONCOLOR1), Byte), Integer))
            End If
            If ctlControl.GetType.Name = "Label" Or ctlControl.GetType.Name = "GroupBox" Then
                ctlControl.Font = New Font("Microsoft Sans Serif", TamanoMEDIANO, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctlControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(fncFunciones.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(fncFunciones.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(fncFunciones.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If ctlControl.GetType.Name = "CheckBox" Then
                ctlControl.Font = New Font("Microsoft Sans Serif", TamanoCHICO, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctlControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(fncFunciones.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(fncFunciones.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(fncFunciones.ColorBlue(CONCOLOR4), Byte), Integer))
            End If
            If ctlControl.GetType.Name = "Button" Then
                ctlControl.Font = New Font("Microsoft Sans Serif", TamanoGRANDE, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctlControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(fncFunciones.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(fncFunciones.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(fncFunciones.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
        Next ctlControl
    End Sub

    ''' <summary>
    ''' Shows a popup titled ElriVo that fades and hides by itself. The string "0" is treated as no
    ''' message, so the Validated handlers can pass the result of descripcion_rango straight
    ''' through.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        If mensaje_a_desplegar = "0" Then Exit Sub
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True
    End Sub

    ''' <summary>
    ''' Key code 27 is Esc. AsignarEventos attaches this handler to every direct child and texto
    ''' attaches it to the form, so Esc closes the form from any of them.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then Me.Close()
    End Sub

    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label8.Text = ""
        Label14.Text = ""
        Label18.Text = ""
        Label17.Text = ""
        ' Must be set before MonedaPredeterminada runs, because MonedaCotizacion looks up the rate
        ' for the date in this box.
        TextBox10.Text = Now.ToShortDateString
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        cargarcombobox2()
        cargarcombobox3()
        ComboBox2.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0
        ' Resets the shared lookup key so a selection left over from an earlier lookup is not read
        ' as a new one.
        Campo_clave_tablas = 0
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Looks up the rate for the currency code held in TextBox11.Tag on the date in TextBox10.
    ''' Adding and then clearing the binding copies Cotizacion1Venta into TxtMoneda1 without keeping
    ''' the control tied to the DataSet. The Decimal conversion throws when the text is empty or not
    ''' numeric, which ends in the Catch with a message box. The Finally shows the missing-rate
    ''' popup whenever the box is still empty.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = Funcion.Moneda_Cotizacion(EmpCodigo, TextBox11.Tag, TextBox10.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            Dim importe As Decimal = TxtMoneda1.Text
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch expre As Exception
            MsgBox("Error" & vbCrLf & expre.Message)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox10.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the currency with the PRIORIDAD default for the company and binds its description to
    ''' Label22, its number to TextBox11.Text and its CODMONEDA to TextBox11.Tag. Unlike the rate's
    ''' binding, these stay in place. It then fetches the rate. Any error is swallowed, and the
    ''' Finally only reports the case where no currency number was bound.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = Funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox11.DataBindings.Clear()
            Label22.DataBindings.Clear()
            Label22.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox11.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox11.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            MonedaCotizacion()
        Catch
        Finally
            If TextBox11.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub

    Private Sub cargarcombobox3()
        'DECLARACION DE VARIABLES LOCALES.
        Dim sqlstring As String
        Dim clsbaseDatos As New BD.ABD
        Dim sqlconexionlocal As SqlClient.SqlConnection
        Dim sqlcomandlocal As New SqlClient.SqlCommand
        Dim lectorlocal As SqlClient.SqlDataReader
        Dim registro As DataRow
        Dim encontrados As Long
        ComboBox3.Items.Add("TODOS")

        'INICIALIZACION DE VARIABLES.
        sqlconexionlocal = clsbaseDatos.Abrir
        sqlstring = ""

        sqlstring = "SELECT CODESTADOPRODUCTO AS CODIGO, DESESTADOPRODUCTO AS ESTADO " & _
                    "FROM ESTADOPRODUCTO  WHERE CODEMPRESA = @CODEMPRESA "

        Try
            sqlcomandlocal = New SqlClient.SqlCommand(sqlstring, sqlconexionlocal)
            sqlcomandlocal.Parameters.AddWithValue("@CODEMPRESA", EmpCodigo)
            lectorlocal = sqlcomandlocal.ExecuteReader()

            Try
                encontrados = 0
                While lectorlocal.Read
                    ComboBox3.Items.Add(lectorlocal("ESTADO"))
                    encontrados = encontrados + 1
                End While
            Catch ex As SystemException

            Finally
                lectorlocal.Close()
                sqlconexionlocal.Close()
                clsbaseDatos.Cerrar(sqlconexionlocal)
            End Try

        Finally
        End Try
    End Sub

    Private Sub cargarcombobox2()
        ComboBox2.Items.Add("TODOS")
        ComboBox2.Items.Add("POSITIVOS")
        ComboBox2.Items.Add("NEGATIVOS")
        ComboBox2.Items.Add("CERO")
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips at load; where a label is assigned twice, the later caption is
    ''' the one shown. It also hooks Esc on the form itself.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Desde Sucursal*"
        Label3.Text = "Hasta Sucursal*"
        Label2.Text = "Desde Producto*"
        Label9.Text = "Hasta Producto*"
        Label4.Text = "Desde " & PRODUCTO1 & "*"
        Label12.Text = "Hasta " & PRODUCTO1 & "*"
        Label21.Text = "Moneda"
        Label23.Text = "Cotizacion"
        Label4.Text = "Desde Familia"
        Label13.Text = "Desde Rubro"
        Label5.Text = "Hasta Rubro"
        Label16.Text = "Desde Fecha de Ing."
        Label15.Text = "Hasta Fecha de Ing."
        CheckBox1.Text = "Costo"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The order matters. Styling comes first, then Limpiar fills the combos, the date and the
    ''' currency defaults, texto sets captions, and Configuraciones restores window state and
    ''' colours from the file last.
    ''' </summary>
    Private Sub FichaArticulo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Me.Limpiar()
        Me.texto()
        Me.Configuraciones()
    End Sub

    ''' <summary>
    ''' Every lookup box follows this pattern. Enter (13) moves on, and * (42) opens the lookup and
    ''' is swallowed. Afterwards the shared Campo_clave_tablas, Campo_numero_tablas and
    ''' Campo_descripcion_tablas are read, and a key of "0" means nothing was chosen. The branch
    ''' lookup also gets an extra clause that leaves out two fixed branch numbers.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then TextBox2.Focus()
        If keyascii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "NUMSUCURSAL NOT IN ('008','013') AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' keyascii is 0 for a NUL character; marking it handled keeps it out of the text.
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then TextBox3.Focus()
        If keyascii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "NUMSUCURSAL NOT IN ('008','013') AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then TextBox4.Focus()
        If keyascii = 42 Then
            ' Products are looked up and stored by CODIGOBARRA, which is also the column the
            ' product range filters on.
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then TextBox7.Focus()
        If keyascii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then TextBox8.Focus()
        If keyascii = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox7.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then TextBox6.Focus()
        If keyascii = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox8.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down walk a fixed order: TextBox1, 2, 3, 4, 7, 8, 6, 5, 9, 10, 11, TxtMoneda1 and
    ''' back to TextBox1. Up from TextBox1 goes to TextBox5.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox5.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus()
            Case Keys.Down : TextBox6.Focus()
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Me.Limpiar()
    End Sub

    ''' <summary>
    ''' Validaciones also sets costoGeneral, so it must run before the report call, and
    ''' ArmarCondicion rebuilds condiciones from scratch each time. When a range fails, no report is
    ''' shown.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ExistenciaProductosGeneral()
        End If
    End Sub

    ''' <summary>
    ''' For each from/to pair it adds both bounds when both boxes have text, only &gt;= or only
    ''' &lt;= when one does, and nothing when both are empty after trimming. Every fragment starts
    ''' with AND and ends with a space, so the report must place the string after an existing WHERE
    ''' condition. Single quotes are doubled, so a value like O'B becomes 'O''B' inside the literal.
    ''' Example: TextBox1 "001" with TextBox2 empty gives "AND S.NUMSUCURSAL &gt;= '001' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        Dim codestado As Long
        condiciones = ""
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Me.TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & Me.TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Me.TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox1.Text.Trim.Length = 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Me.TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If

        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & Me.TextBox3.Text.Trim.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & Me.TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & Me.TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox3.Text.Trim.Length = 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA <= '" & Me.TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If

        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA >= '" & Me.TextBox7.Text.Trim.Replace("'", "''") & "' AND F.NUMFAMILIA <= '" & Me.TextBox8.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA >= '" & Me.TextBox7.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox7.Text.Trim.Length = 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA <= '" & Me.TextBox8.Text.Trim.Replace("'", "''") & "' "
        End If

        ' TextBox6 is the lower RUBRO bound and TextBox5 the upper one, matching the Enter order
        ' of 6 then 5.
        If Me.TextBox6.Text.Trim.Length <> 0 And Me.TextBox5.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO >= '" & Me.TextBox6.Text.Trim.Replace("'", "''") & "' AND R.NUMRUBRO <= '" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox6.Text.Trim.Length <> 0 And Me.TextBox5.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO >= '" & Me.TextBox6.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox6.Text.Trim.Length = 0 And Me.TextBox5.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO <= '" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' "
        End If

        ' Dates are sent as text and cast to DATE on the server, so the server's date format
        ' setting decides how a day/month string is read.
        If Me.TextBox9.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.FECHAINGRESO >= CAST('" & Me.TextBox9.Text.Trim.Replace("'", "''") & "' AS DATE) AND P.FECHAINGRESO <= CAST('" & Me.TextBox10.Text.Trim.Replace("'", "''") & "' AS DATE) "
        End If
        If Me.TextBox9.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND P.FECHAINGRESO >= CAST('" & Me.TextBox9.Text.Trim.Replace("'", "''") & "' AS DATE) "
        End If
        If Me.TextBox9.Text.Trim.Length = 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.FECHAINGRESO <= CAST('" & Me.TextBox10.Text.Trim.Replace("'", "''") & "' AS DATE) "
        End If

        Select Case Me.ComboBox2.Text
            Case "POSITIVOS" : condiciones = condiciones & "AND CANTIDAD > 0 "
            Case "NEGATIVOS" : condiciones = condiciones & "AND CANTIDAD < 0 "
            Case "CERO" : condiciones = condiciones & "AND CANTIDAD = 0 "
        End Select

        ' The selected description is turned back into its CODESTADOPRODUCTO for the company and
        ' added as a numeric comparison.
        If Me.ComboBox3.Text <> "TODOS" Then
            codestado = Funcion.Validar_Tabla("CODESTADOPRODUCTO", "ESTADOPRODUCTO", "DESESTADOPRODUCTO", Me.ComboBox3.Text, EmpCodigo)
            condiciones = condiciones & "AND P.CODESTADOPRODUCTO = " & codestado & " "
        End If
    End Sub

    ''' <summary>
    ''' Checks each from/to pair in turn and stops at the first one whose from value is greater than
    ''' its to value. It then shows the popup, focuses the to box and returns False. The code pairs
    ''' are compared as VB strings, not numbers, so "9" against "10" counts as greater and is
    ''' rejected. Dates are converted with CDate and compared as dates. When every check passes, it
    ''' records the cost checkbox in costoGeneral as 1 or 0 and returns True.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            If Me.TextBox1.Text > Me.TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox2.Focus()
                Return False
            End If
        End If

        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            If Me.TextBox7.Text > Me.TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox8.Focus()
                Return False
            End If
        End If

        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            If Me.TextBox3.Text > Me.TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox4.Focus()
                Return False
            End If
        End If

        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            If Me.TextBox7.Text > Me.TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox8.Focus()
                Return False
            End If
        End If

        If Me.TextBox6.Text.Trim.Length <> 0 And Me.TextBox5.Text.Trim.Length <> 0 Then
            If Me.TextBox6.Text > Me.TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox5.Focus()
                Return False
            End If
        End If

        ' CDate parses with the current culture, the same one the date boxes are normalized to
        ' when they lose focus.
        If Me.TextBox9.Text <> "" And Me.TextBox10.Text <> "" Then
            If CDate(Me.TextBox10.Text) < CDate(Me.TextBox9.Text) Then
                Mensaje("La fecha desde debe ser Menor")
                Me.TextBox10.Focus()
                Return False
            End If
        End If

        If Me.CheckBox1.Checked = True Then
            costoGeneral = 1
        Else
            costoGeneral = 0
        End If

        Return True

    End Function

    ''' <summary>
    ''' Each Validated handler asks descripcion_rango to fill the description label for the typed
    ''' value from the named table and column, and shows whatever message it returns; Mensaje
    ''' suppresses "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(Funcion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(Funcion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(Funcion.descripcion_rango(TextBox3, Label10, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(Funcion.descripcion_rango(TextBox4, Label11, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(Funcion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(Funcion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(Funcion.descripcion_rango(TextBox6, Label8, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub


    ''' <summary>
    ''' Same lookup pattern for the lower RUBRO bound; Enter moves to the upper bound in TextBox5.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then TextBox5.Focus()
        If keyascii = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox6.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles TextBox1.Invalidated

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox8.Focus()
            Case Keys.Down : TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox6.Focus()
            Case Keys.Down : TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(Funcion.descripcion_rango(TextBox5, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub


    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then TextBox9.Focus()
        If keyascii = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox5.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' When the from-date box loses focus, non-empty text is parsed and written back in the current
    ''' culture's short format through CDate and CStr. It is then checked against the to-date. An
    ''' unparseable value or a from-date after the to-date shows a popup and puts focus back. Empty
    ''' text is left alone and means no lower date bound.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Me.TextBox9.Text.Trim.Length <> 0 Then
            Try
                Me.TextBox9.Text = CStr(CDate(TextBox9.Text))
                If Me.TextBox10.Text.Trim.Length <> 0 Then
                    If CDate(Me.TextBox10.Text) < CDate(Me.TextBox9.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        Me.TextBox9.Focus()
                    End If
                End If
            Catch expre As System.Exception
                Mensaje("La fecha esta mal escrita")
                TextBox9.Focus()
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only slash, digits, backspace, Enter, space and * get through; any other key is swallowed by
    ''' setting keyascii to 0. * fills in today's date. A slash is appended before a digit when the
    ''' text is 2 or 5 characters long. KeyPress runs before the digit is inserted, so typing 1, 5,
    ''' 0 gives "15/0".
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim valido As Object = "/0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(valido, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then TextBox10.Focus()
            If keyascii = 42 Then
                TextBox9.Text = Now.ToShortDateString
                e.Handled = True
            End If
        End If
        If keyascii = 0 Then e.Handled = True
        If keyascii >= 48 And keyascii <= 57 Then
            If (TextBox9.Text.Trim.Length = 2 Or TextBox9.Text.Trim.Length = 5) Then
                TextBox9.AppendText("/")
            End If
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox5.Focus()
            Case Keys.Down : TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TextBox11.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same as TextBox9_Validated for the upper bound, with the comparison reversed and focus
    ''' returned to this box.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If Me.TextBox10.Text.Trim.Length <> 0 Then
            Try
                Me.TextBox10.Text = CStr(CDate(Me.TextBox10.Text))
                If Me.TextBox9.Text.Trim.Length <> 0 Then
                    If CDate(Me.TextBox9.Text) > CDate(Me.TextBox10.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        Me.TextBox10.Focus()
                    End If
                End If
            Catch expre As System.Exception
                Mensaje("La fecha esta mal escrita")
                TextBox10.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same key filter and slash insertion as TextBox9; Enter moves on to the currency box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim valido As Object = "/0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(valido, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then TextBox11.Focus()
            If keyascii = 42 Then
                TextBox10.Text = Now.ToShortDateString
                e.Handled = True
            End If
        End If
        If keyascii = 0 Then e.Handled = True
        If keyascii >= 48 And keyascii <= 57 Then
            If (TextBox10.Text.Trim.Length = 2 Or TextBox10.Text.Trim.Length = 5) Then
                TextBox10.AppendText("/")
            End If
        End If
    End Sub

    ''' <summary>
    ''' TextBox11.Tag, which MonedaCotizacion reads, is changed only by the * lookup below or by the
    ''' default-currency binding; this handler only fills the description.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(Funcion.descripcion_rango(TextBox11, Label22, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' After a * lookup, the Tag gets the chosen currency's CODMONEDA. TxtMoneda1 gets
    ''' ISNULL(FACTORVENTA,0) from the COTIZACION row with the latest FECHAMOVIMIENTO for that
    ''' currency, not the rate for the date in TextBox10 that MonedaCotizacion uses. The currency
    ''' number is embedded with its quotes doubled.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then TxtMoneda1.Focus()
        If keyascii = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox11.Text = Campo_numero_tablas
                TextBox11.Tag = Funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox11.Text, EmpCodigo)
                Label22.Text = Campo_descripcion_tablas
                TxtMoneda1.Text = Funcion.Descripcion_Tabla2("ISNULL(FACTORVENTA,0)", "COTIZACION", "CODMONEDA", "(SELECT CODMONEDA FROM MONEDA WHERE NUMMONEDA = '" & TextBox11.Text.Replace("'", "''") & "') " & _
                                                              " AND FECHAMOVIMIENTO = (SELECT MAX(FECHAMOVIMIENTO) FROM COTIZACION WHERE CODMONEDA = " & _
                                                              "(SELECT CODMONEDA FROM MONEDA WHERE NUMMONEDA = '" & TextBox11.Text.Replace("'", "''") & "'))", EmpCodigo)
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to Mostrar so the report can be run from the keyboard.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then cmdMostrar.Focus()
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox11.Focus()
            Case Keys.Down : TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox10.Focus()
            Case Keys.Down : TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>1 when the stock is shown with its cost (CheckBox1), as Validaciones leaves it.</summary>
    Private costoGeneral As Integer

    ''' <summary>The stock of the ranges by branch and product, in the report viewer.</summary>
    Private Sub ExistenciaProductosGeneral()
        ' The report builder receives condiciones exactly as ArmarCondicion left it, the empty
        ' orden, and costoGeneral as Validaciones set it.
        Principal.MostrarInforme(New infExistenciaProductosGeneral, Principal.informe.InfExistenciaProductosGeneral(condiciones, orden, costoGeneral))
    End Sub

End Class
End Namespace
