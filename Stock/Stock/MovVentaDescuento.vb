' Builds the filter screen for a sales movement report. The user sets from/to ranges of branch,
' product, family, line, rubro, client and seller, a date range, a currency with its rate, and two
' option groups. cmdMostrar then runs Validaciones, ArmarCondicion and MovimientoVenta in that
' order: ArmarCondicion turns the filled ranges into an SQL fragment in condiciones, and
' MovimientoVenta passes it with the raw values to informe.InfMovimientoVentaDescuento and shows
' the result in a new VerInformes window. On load, Limpiar sets defaults, Texto sets captions, and
' Configuraciones restores window state and gradient colors from ElriVo.xml, which _Closing writes
' back. Each box moves focus on Enter and the arrow keys along one fixed cycle, and '*' opens a
' lookup whose pick comes back through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas.
Imports System.Reflection
Imports System.IO
Imports System.ComponentModel
Imports System.Xml
Imports WinPopup
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.DataTableExtensions
Imports System.Data.SqlClient

Namespace Stock
''' <summary>
''' Movimiento de Productos en Venta
''' </summary>
Partial Public Class MovVentaDescuento
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Filled only by ArmarCondicion, which empties it first, and read by MovimientoVenta. It holds
    ''' a run of predicates that each start with AND, or stays empty when no range or option filter
    ''' applies.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal count for amounts in the report, set by DecimalMoneda from the selected currency: 0
    ''' when its DECIMALES column is "0", otherwise CANDECIMALESIMPORTE. It stays 0 until
    ''' DecimalMoneda first runs.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Only Limpiar uses this instance, to fill the branch boxes; every other lookup in the class
    ''' goes through funcion.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion()
    ''' <summary>
    ''' Names of the two gradient colors, written back to ElriVo.xml on close.
    ''' </summary>
    Dim Color1, Color2 As String
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Refresh comes first so the gradient repaints with the new colors. The names stored after it
    ''' are the only values Color1 and Color2 ever receive; _Closing writes them to ElriVo.xml, and
    ''' Configuraciones turns them back into colors with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background. When the client area has zero width or height, as while
    ''' minimized, the LinearGradientBrush constructor throws; the empty Catch then leaves that
    ''' paint undone, and Finally disposes the brush whenever one was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            Dim rect As Rectangle = Me.ClientRectangle
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(rect, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so every resize forces a full repaint;
    ''' otherwise the parts painted earlier would keep the gradient of the old size next to newly
    ''' exposed strips.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. Under configuration/Usuario, the
    ''' add entry keyed by the form's Name holds "1" for maximized. The keys Name + "Color1" and
    ''' Name + "Color2" hold color names for Color.FromName. There is no Try, so a missing file or
    ''' element raises from here.
    ''' </summary>
    Private Sub Configuraciones()
        Dim machine As Assembly
        machine = Assembly.GetExecutingAssembly
        Dim location As String
        location = machine.Location
        Dim carpeta As String
        carpeta = location
        carpeta = Path.GetDirectoryName(location)
        Dim file = New FileInfo(carpeta + "\ElriVo.xml")
        Dim documentoXML As New XmlDocument
        documentoXML.Load(file.FullName)
        Dim nodo As XmlNode
        ' The string indexers return the first child element with that name, so only the first
        ' Usuario under the first configuration is read. Only the direct children of Usuario are
        ' walked, not deeper nodes.
        Dim objEnum As IEnumerator = documentoXML("configuration")("Usuario").GetEnumerator
        While objEnum.MoveNext
            nodo = objEnum.Current
            ' Children that are not add elements, such as XML comments, are skipped. An add node
            ' lacking a key attribute makes GetNamedItem return Nothing, and reading Value from it
            ' raises.
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text "1" maximizes; any other value, such as "0" or "2",
                    ' gives a normal window, so a minimized state is never restored.
                    If (nodo.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                ' The three key tests are separate Ifs, not ElseIf. For a form named, say,
                ' MovVentaDescuento, the entries MovVentaDescuento, MovVentaDescuentoColor1 and
                ' MovVentaDescuentoColor2 each match exactly one test.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        End While
    End Sub
    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function
    ''' <summary>
    ''' Updates only entries that already exist in the file and adds none. A form without its keys
    ''' in ElriVo.xml therefore keeps no state. The whole document is saved back on every close.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim machine As Assembly
        machine = Assembly.GetExecutingAssembly
        Dim location As String
        location = machine.Location
        Dim carpeta As String
        carpeta = location
        carpeta = Path.GetDirectoryName(location)
        Dim file = New FileInfo(carpeta + "\ElriVo.xml")
        Dim documentoXML As New XmlDocument
        documentoXML.Load(file.FullName)
        Dim nodo As XmlNode
        ' The file is loaded afresh instead of reusing the document read in Configuraciones, so
        ' entries of other forms changed meanwhile are carried over as they are now. A missing
        ' file or element fails here just as it does on load.
        Dim objEnum As IEnumerator = documentoXML("configuration")("Usuario").GetEnumerator

        While objEnum.MoveNext
            nodo = objEnum.Current
            If nodo.Name = "add" Then
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    ' Minimized and Normal both write "0", so only a maximized close is
                    ' remembered; Configuraciones reads "1" back as Maximized and anything else as
                    ' Normal.
                    If (Me.WindowState = System.Windows.Forms.FormWindowState.Maximized) Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' These entries get whatever color names ColorChanged last stored in Color1 and
                ' Color2.
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1") Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2") Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        End While
        documentoXML.Save(file.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto, not with Handles. Code 27 is Escape; closing runs
    ''' _Closing, which saves the window state and colors.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = 27 Then
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every criterion to its default; used at load and by cmdLimpiar. SucCodigoPertenece
    ''' decides the branch range: the text "NULL" leaves both branch boxes empty and editable, with
    ''' focus on the first. Any other value fills both with that one branch and makes them
    ''' read-only, which also blocks the '*' lookup in their KeyPress handlers, and focus goes to
    ''' the first product box.
    ''' </summary>
    Public Sub Limpiar()
        If SucCodigoPertenece = "NULL" Then
            txtNumSucursalDesde.Text = ""
            txtNumSucursalHasta.Text = ""
            txtNumSucursalDesde.Focus()
            lblDescripSucursalDesde.Text = ""
            lblDescripSucursalHasta.Text = ""
        Else
            ' The number comes from the branch code first, and the description is then looked up
            ' by that number, so the second call depends on the text the first one wrote. Tag
            ' keeps the code, as the '*' lookup does.
            txtNumSucursalDesde.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
            txtNumSucursalDesde.Tag = SucCodigoPertenece
            ' Hasta copies Desde, so the range covers exactly one branch; ArmarCondicion then
            ' emits NUMSUCURSAL >= 'n' AND NUMSUCURSAL <= 'n' for that number n.
            txtNumSucursalHasta.Text = txtNumSucursalDesde.Text
            txtNumSucursalHasta.Tag = txtNumSucursalDesde.Tag
            lblDescripSucursalDesde.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, EmpCodigo)
            lblDescripSucursalHasta.Text = lblDescripSucursalDesde.Text
            txtNumSucursalDesde.ReadOnly = True
            txtNumSucursalHasta.ReadOnly = True
            TextBox7.Focus()
        End If
        ' The remaining boxes and their description labels are emptied, so ArmarCondicion adds no
        ' filter for them until they are filled again. textbox19 and Label12 are left for
        ' MonedaPredeterminada to overwrite.
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label21.Text = ""
        Label33.Text = ""
        Label5.Text = ""
        Label7.Text = ""
        Label15.Text = ""
        Label14.Text = ""
        Label31.Text = ""
        Label28.Text = ""
        Label27.Text = ""
        Label18.Text = ""
        Label23.Text = ""
        Label29.Text = ""

        ' Both dates default to the current date, so a fresh screen already limits V.FECHAVENTA to
        ' a range that starts and ends on that date. This must come before MonedaPredeterminada,
        ' because MonedaCotizacion fetches the rate for Fecha2's date.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Clears the shared lookup result that the '*' handlers test after Buscar_Tabla returns.
        Campo_clave_tablas = 0

        Call MonedaPredeterminada()

        ' Selects the third option of each group. With FlatRadioButton1, 2, 4 and 5 unchecked,
        ' MovimientoVenta sends codes 3 and 3, and ArmarCondicion adds no TIPOPRECIO or
        ' MODALIDADPAGO predicate.
        FlatRadioButton3.Checked = True
        FlatRadioButton6.Checked = True

    End Sub
    ''' <summary>
    ''' Sets captions and tooltips. The family, line and rubro labels take their nouns from
    ''' PRODUCTO1, PRODUCTO2 and PRODUCTO3, the same words used in the lookup titles of the
    ''' TextBox1, TextBox2 and TextBox9 to TextBox12 handlers.
    ''' </summary>
    Public Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"

        Label4.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"

        Label17.Text = "Desde " & PRODUCTO1
        Label16.Text = "Hasta " & PRODUCTO1
        Label20.Text = "Desde " & PRODUCTO2
        Label19.Text = "Hasta " & PRODUCTO2
        Label24.Text = "Desde " & PRODUCTO3
        Label22.Text = "Hasta " & PRODUCTO3

        Label3.Text = "Desde Cliente"
        Label2.Text = "Hasta Cliente"
        Label13.Text = "Desde Vendedor"
        Label9.Text = "Hasta Vendedor"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"

        Label38.Text = "Moneda"
        Label39.Text = "Cotización"


        ' The ampersand makes Alt+M and Alt+L keyboard shortcuts for the two buttons.
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

        ' Each call adds another subscription. _Load is the only caller in this class, so Salir
        ' runs once per key press.
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order matters here. Limpiar sets the default values and the currency, and Texto sets
    ''' captions and hooks Escape. Configuraciones runs last so the window state and colors from
    ''' ElriVo.xml override the designer values; if reading the file raises, Load stops there after
    ''' the earlier calls have already run.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub
#End Region
#Region " Eventos "
    ''' <summary>
    ''' Every KeyPress handler below follows this pattern. A character absent from StringCadena is
    ''' set to 0 and swallowed through e.Handled. Enter (13) moves focus to the next box, and '*'
    ''' (42) opens Buscar_Tabla; a non-zero Campo_clave_tablas afterwards counts as a pick and fills
    ''' Tag with the key, Text with the number and the label with the description. Both keys act
    ''' only if StringCadena contains them, because the filter zeroes KeyAscii first.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalDesde.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtNumSucursalHasta.Focus()
            End If
        End If
        ' While the box is read-only, the state Limpiar sets when SucCodigoPertenece fixes the
        ' branch, '*' opens no lookup here, and the read-only box itself ignores the typed
        ' character.
        If KeyAscii = 42 And Not txtNumSucursalDesde.ReadOnly Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            ' Campo_clave_tablas is not reset before the call, so this test relies on its value
            ' after Buscar_Tabla; within this class only Limpiar sets it to 0.
            If Campo_clave_tablas <> 0 Then
                txtNumSucursalDesde.Tag = Campo_clave_tablas
                txtNumSucursalDesde.Text = Campo_numero_tablas
                lblDescripSucursalDesde.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the Desde handler; Enter here jumps to the first product box.
    ''' </summary>
    Private Sub txtNumSucursalHasta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalHasta.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 And Not txtNumSucursalHasta.ReadOnly Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas <> 0 Then
                txtNumSucursalHasta.Tag = Campo_clave_tablas
                txtNumSucursalHasta.Text = Campo_numero_tablas
                lblDescripSucursalHasta.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The product lookup passes a PRODUCTOACTIVO = 1 filter and adds CODIGOORIGINAL and the
    ''' formatted FECHAINGRESO with their captions. Unlike the branch boxes, it is never blocked by
    ''' ReadOnly. TextBox8 makes the identical call.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", , , "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter leaves the product range for the first family box, TextBox1, not for the client boxes.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", , , "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Client lookup with NOMBRE, NUMCEDULA, RUC and FECHAINGRESO added under their captions;
    ''' TextBox4 uses the same call.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", , , , "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", , , , "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The seller lookup aliases VENDEDOR as V, so its columns carry the V. prefix, and the extra
    ''' column is a subquery giving the linked user's DESUSUARIO, or '' when there is none.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", , , , "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", , , , "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date boxes skip the StringCadena filter; Enter moves on and '*' shows the control's own
    ''' Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
            KeyAscii = 0
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            textbox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' Currency lookup. Tag keeps CODMONEDA, which MonedaCotizacion, DecimalMoneda and the report
    ''' use, while Text keeps the number shown. Picking a currency here does not refresh decimals or
    ''' the rate; that happens in TEXTBOX19_Validated when focus leaves the box.
    ''' </summary>
    Private Sub TEXTBOX19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas <> 0 Then
                textbox19.Tag = Campo_clave_tablas
                textbox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The rate box only filters characters and sends Enter to cmdMostrar, which ends the Enter
    ''' chain; it has no lookup.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TextBox1 and TextBox2 bound the family range, TextBox9 and TextBox10 the line range, and
    ''' TextBox11 and TextBox12 the rubro range. All six fill Tag, Text and a label the same way.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from the last rubro box continues to the client range in TextBox3.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down walk the Enter cycle backward and forward, and e.Handled stops the box from also
    ''' acting on the arrow. The cycle wraps: Up here goes to TxtMoneda1, and Down from TxtMoneda1
    ''' comes back here. Forward order: branch from and to, product from and to, TextBox1, TextBox2,
    ''' TextBox9 to TextBox12, TextBox3 to TextBox6, Fecha1, Fecha2, textbox19, TxtMoneda1.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                txtNumSucursalHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtNumSucursalHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursalDesde.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursalHasta.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                textbox19.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TEXTBOX19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps to the first branch box, whereas Enter from this box goes to cmdMostrar.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox19.Focus()
                e.Handled = True
            Case Keys.Down
                txtNumSucursalDesde.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Resets the whole screen, including the default currency and the rate for the reset Fecha2.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' The three steps run in this order because MovimientoVenta reads condiciones, which only
    ''' ArmarCondicion fills. Validaciones stops everything, with a message and focus on the box to
    ''' correct, before any query runs.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            MovimientoVenta()
        End If
    End Sub
#End Region
#Region " Rutinas "
    ''' <summary>
    ''' Maps each option group to a code for the report. FlatRadioButton1 gives 1, FlatRadioButton2
    ''' gives 2 and anything else 3; FlatRadioButton4, FlatRadioButton5 and anything else give
    ''' CodModoBusqueda 1, 2 and 3. These codes travel alongside condiciones, which already holds
    ''' the matching TIPOPRECIO and MODALIDADPAGO predicates. CodVenta_Pedido is passed as 0.
    ''' </summary>
    Private Sub MovimientoVenta()
        Dim CodVenta_Pedido As Byte = 0
        Dim CodRadioButton As Byte
        If FlatRadioButton1.Checked Then
            CodRadioButton = 1
        ElseIf FlatRadioButton2.Checked Then
            CodRadioButton = 2
        Else
            CodRadioButton = 3
        End If

        Dim CodModoBusqueda As Byte
        If FlatRadioButton4.Checked Then
            CodModoBusqueda = 1
        ElseIf FlatRadioButton5.Checked Then
            CodModoBusqueda = 2
        Else
            CodModoBusqueda = 3
        End If

        ' Each click creates a new viewer and a new report, so every click opens its own window.
        Ver = New VerInformes

        reporte = New Reportes.InfMovVentaDesc

        ' The data source receives the currency code from textbox19.Tag, its description, the rate
        ' text, canDecimales, each branch, client, seller and product range value with its
        ' description label, both date strings, condiciones and the three codes. The family, line
        ' and rubro ranges reach it only through condiciones.
        reporte.SetDataSource(informe.InfMovimientoVentaDescuento(textbox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, txtNumSucursalDesde.Text, lblDescripSucursalDesde.Text, _
                              txtNumSucursalHasta.Text, lblDescripSucursalHasta.Text, TextBox3.Text, Label7.Text, _
                              TextBox4.Text, Label5.Text, TextBox5.Text, Label15.Text, TextBox6.Text, Label14.Text, _
                              TextBox7.Text, Label21.Text, TextBox8.Text, Label33.Text, _
                              Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, CodVenta_Pedido, CodRadioButton, CodModoBusqueda))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte

        Ver.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value stays inside the quoted literal that ArmarCondicion
    ''' builds: a'b becomes a''b, which SQL reads back as a'b.
    ''' </summary>
    Private Function ValorSql(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds condiciones from scratch on each call. Each from/to pair gives one of four cases:
    ''' both filled adds a closed range, only the first adds &gt;=, only the second adds &lt;=, and
    ''' neither adds nothing. For example, product boxes "100" and empty give "AND P.CODIGOBARRA
    ''' &gt;= '100' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        ' The branch, product, client and seller tests use the trimmed text, and the trimmed value
        ' is what goes into the literal.
        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            condiciones &= "AND S.NUMSUCURSAL >= '" & ValorSql(txtNumSucursalDesde.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & ValorSql(txtNumSucursalHasta.Text.Trim) & "' "
        End If
        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length = 0 Then
            condiciones &= "AND S.NUMSUCURSAL >= '" & ValorSql(txtNumSucursalDesde.Text.Trim) & "' "
        End If
        If txtNumSucursalDesde.Text.Trim.Length = 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            condiciones &= "AND S.NUMSUCURSAL <= '" & ValorSql(txtNumSucursalHasta.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND P.CODIGOBARRA >= '" & ValorSql(TextBox7.Text.Trim) & "' AND P.CODIGOBARRA <= '" & ValorSql(TextBox8.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND P.CODIGOBARRA >= '" & ValorSql(TextBox7.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND P.CODIGOBARRA <= '" & ValorSql(TextBox8.Text.Trim) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones + "AND F.NUMFAMILIA >= '" & ValorSql(TextBox1.Text) & "' AND F.NUMFAMILIA <= '" & ValorSql(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones + "AND F.NUMFAMILIA >= '" & ValorSql(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones + "AND F.NUMFAMILIA <= '" & ValorSql(TextBox2.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones + "AND L.NUMLINEA >= '" & ValorSql(TextBox9.Text) & "' AND L.NUMLINEA <= '" & ValorSql(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones + "AND L.NUMLINEA >= '" & ValorSql(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones + "AND L.NUMLINEA <= '" & ValorSql(TextBox10.Text) & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            condiciones = condiciones + "AND R.NUMRUBRO >= '" & ValorSql(TextBox11.Text) & "' AND R.NUMRUBRO <= '" & ValorSql(TextBox12.Text) & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condiciones = condiciones + "AND R.NUMRUBRO >= '" & ValorSql(TextBox11.Text) & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condiciones = condiciones + "AND R.NUMRUBRO <= '" & ValorSql(TextBox12.Text) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND CL.NUMCLIENTE >= '" & ValorSql(TextBox3.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & ValorSql(TextBox4.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND CL.NUMCLIENTE >= '" & ValorSql(TextBox3.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND CL.NUMCLIENTE <= '" & ValorSql(TextBox4.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND VE.NUMVENDEDOR >= '" & ValorSql(TextBox5.Text.Trim) & "' AND VE.NUMVENDEDOR <= '" & ValorSql(TextBox6.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND VE.NUMVENDEDOR >= '" & ValorSql(TextBox5.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND VE.NUMVENDEDOR <= '" & ValorSql(TextBox6.Text.Trim) & "' "
        End If
        ' Emptiness is tested on the visible Text, but the literal is FechaCadena, inserted
        ' without ValorSql and cast to DATETIME by the database. Since Limpiar fills both dates,
        ' the closed range is the usual case.
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        ' The option groups add their predicates last. FlatRadioButton1 and 2 give TIPOPRECIO 1
        ' and 2, FlatRadioButton4 and 5 give MODALIDADPAGO 0 and 1, and any other choice leaves
        ' that column unfiltered. The numbers shift: FlatRadioButton4 becomes code 1 in
        ' MovimientoVenta but MODALIDADPAGO = 0 here.
        If FlatRadioButton1.Checked Then
            condiciones += " AND V.TIPOPRECIO = 1 "
        ElseIf FlatRadioButton2.Checked Then
            condiciones += " AND V.TIPOPRECIO = 2 "
        End If

        If FlatRadioButton4.Checked Then
            condiciones += " AND V.MODALIDADPAGO = 0 "
        ElseIf FlatRadioButton5.Checked Then
            condiciones += " AND V.MODALIDADPAGO = 1 "
        End If

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows a message, moves focus to the box
    ''' to correct and returns False. Only the branch, product, client and seller ranges are
    ''' order-checked; family, line and rubro ranges pass in any order. The currency number and rate
    ''' must be non-blank, and the dates are compared only when both give a FechaCadena.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            ' Compares the texts as strings, in the same form ArmarCondicion quotes them, without
            ' trimming.
            If txtNumSucursalDesde.Text > txtNumSucursalHasta.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                txtNumSucursalHasta.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        ' textbox19 is checked before TxtMoneda1, so with both empty the message asks for the
        ' currency; ElseIf means only one of the two messages appears per click.
        If textbox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            textbox19.Focus()
            Return False
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        End If
        ' Here a non-empty FechaCadena is the guard, while ArmarCondicion tests Text. Equal dates
        ' pass, because only a Fecha2 earlier than Fecha1 is rejected.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each Validated handler runs after focus leaves its box and shows whatever text
    ''' funcion.descripcion_rango returns through Mensaje. The box and its description label are
    ''' passed in, with the column, table and description column names.
    ''' </summary>
    Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated
        Mensaje(funcion.descripcion_rango(txtNumSucursalDesde, lblDescripSucursalDesde, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.Validated
        Mensaje(funcion.descripcion_rango(txtNumSucursalHasta, lblDescripSucursalHasta, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Products go through descripcion_rango_producto, with a column argument that puts
        ' PRODUCTOACTIVO = 1 AND in front of CODIGOBARRA, the same active-product filter the '*'
        ' lookup uses.
        Mensaje(funcion.descripcion_rango_producto(TextBox7, Label21, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango_producto(TextBox8, Label33, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' For clients the description argument is an SQL expression that joins the RTRIM of
        ' APELLIDO and of NOMBRE with two spaces.
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label5, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label15, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub TEXTBOX19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox19.Validated
        ' The currency is validated first, and the box text then decides the next step. Empty text
        ' restores the default currency; any other text recomputes decimals before the rate, so
        ' TxtMoneda1 gets its decimal count before the rate is written into it. cmdMostrar is
        ' passed along with the box and its label.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, textbox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If textbox19.Text = "" Then
            Call MonedaPredeterminada()
        Else
            Call DecimalMoneda()
            Call MonedaCotizacion()
        End If
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The family, line and rubro boxes are checked against FAMILIA, LINEA and RUBRO the same
        ' way as the branch boxes.
        Mensaje(funcion.descripcion_rango(TextBox1, Label31, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label28, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label27, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label18, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label23, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label29, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Takes row 0 of the table named "Table" from funcion.Predeterminado as the default currency.
    ''' A missing row or table raises inside the Try, and the empty Catch swallows it; Finally then
    ''' warns only if textbox19 is still empty. Since Limpiar does not clear textbox19, a failed
    ''' lookup after an earlier success keeps the previous currency and shows no message.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim tabla As New DataTable
            tabla = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            textbox19.Tag = tabla.Rows(0).Item("CODMONEDA")
            textbox19.Text = tabla.Rows(0).Item("NUMMONEDA")
            Label12.Text = tabla.Rows(0).Item("DESMONEDA")
            ' Decimals are set before the rate, as in TEXTBOX19_Validated. An exception in either
            ' call is swallowed the same way, after textbox19 is already filled, so no warning
            ' appears.
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch
        Finally
            If textbox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads COTIZACION1VENTA from row 0 for the currency code in textbox19.Tag on Fecha2's date.
    ''' It runs only from MonedaPredeterminada and TEXTBOX19_Validated, so changing Fecha2 alone
    ''' does not refresh the rate.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim tabla As New DataTable
            tabla = funcion.Moneda_Cotizacion(EmpCodigo, textbox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(tabla.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            ' OrElse is needed here: with an empty text the second test is never evaluated, and
            ' comparing "" with 0 would try to convert the empty string to a number and throw. A
            ' rate of 0 also triggers the warning, which quotes Fecha2's date string.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Sets two separate decimal counts. TxtMoneda1.TxtMonedaDecimales follows
    ''' funcion.DecimalPrincipal for EmpCodigo: 0 when it returns False, otherwise
    ''' CANDECIMALESIMPORTE. canDecimales, sent to the report, follows the chosen currency's
    ''' DECIMALES column: exactly "0" gives 0, and any other result, empty included, gives
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", textbox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

#End Region

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

End Class
End Namespace
