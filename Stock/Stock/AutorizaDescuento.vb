' A Windows Forms window for raising the total discount recorded for an active machine, identified
' by its IP, at a branch and voucher type, up to a configured ceiling. On load it styles the
' controls, applies window state and gradient colors from ElriVo.xml beside the assembly, and
' reads the sales configuration that supplies the ceiling. Validating the machine code fills in
' its name, branch, active voucher and stored total discount. Entering a percentage in TxtMoneda1
' adds it to that total in TxtMoneda2, and Grabar checks the fields and the ceiling before sending
' both values through sentDetallePc.ModificarDescuento and closing. Closing writes the window
' state and color names back to the same XML file.
Option Compare Text
Imports System
Imports System.Xml
Imports System.Xml.XPath
Imports System.IO
Imports stock.Principal
Imports System.Drawing

Namespace stock
Partial Public Class AutorizaDescuento
    ''' <summary>
    ''' Data-access helpers: sentFuncion does the single-value table lookups, sentPc loads machine
    ''' rows, sentDetallePc checks and updates the per-voucher detail rows, and sentventas reads the
    ''' sales configuration.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentPc As New SentPC.PC
    Dim ann As New Funcion.Sistema
    Dim sentDetallePc As New SentDetallePc.DetPc
    Dim sentventas As New SentVentas.Ventas
    Dim sentsaldocliente As New SentSaldoCliente.SaldoCliente


    ''' <summary>
    ''' CargarDatos makes VerificarDatos load the machine list only once; it is set to False after
    ''' the first load.
    ''' </summary>
    Dim CargarDatos As Boolean = True, ds As New DataSet, ds2 As New DataSet
    ''' <summary>
    ''' DsMover holds the branch data bound by the two AsignarDataBinds methods and is replaced on
    ''' every call.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Color names taken from the gradient controls by ColorChanged and written to the XML file by
    ''' the closing handler.
    ''' </summary>
    Dim color1, color2 As String
    Dim da As SqlClient.SqlDataAdapter
    Dim ser As New BD.ABD
    ''' <summary>
    ''' activo is reset to 0 by Limpiar.
    ''' </summary>
    Dim sql As String, activo As Integer
    Dim VencimientoFactura As Integer
    ''' <summary>
    ''' Discount ceiling loaded by CargarVentasConfig; Grabar and TxtMoneda1_Validated compare the
    ''' summed discount against it.
    ''' </summary>
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Stored TOTALDESCUENTO for the current machine, branch and voucher; it is re-read from DETPC
    ''' each time it is needed rather than kept up to date locally.
    ''' </summary>
    Dim totaldes As Decimal
    Dim minimafecha, fecha As String
    ''' <summary>
    ''' Reads ElriVo.xml from the directory holding the executing assembly and applies this form's
    ''' settings from the add entries under configuration/Usuario. If the file cannot be loaded,
    ''' xml.Load throws, and nothing here catches it.
    ''' </summary>
    Public Sub Configuraciones()

        Dim assem As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim AssemblyPath As String = assem.Location
        Dim strDirectorio As String
        strDirectorio = AssemblyPath
        strDirectorio = Path.GetDirectoryName(AssemblyPath)
        Dim f As New FileInfo(strDirectorio & "\ElriVo.xml")
        Dim xml As New XmlDocument()
        xml.Load(f.FullName)
        ' Only elements named add are examined; each may set one of three keys, and any other key
        ' is ignored.
        For Each n As XmlNode In xml("configuration")("Usuario")
            If n.Name = "add" Then
                ' Because of Option Compare Text, these key comparisons ignore case, so
                ' "autorizadescuento" also matches.
                If n.Attributes.GetNamedItem("key").Value = "AutorizaDescuento" Then
                    ' Only the exact value "1" maximizes the window; any other value, including an
                    ' empty one, gives the normal state.
                    If n.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If n.Attributes.GetNamedItem("key").Value = "AutorizaDescuentoColor1" Then
                    ' The stored value is a color name, as produced by Color.Name in ColorChanged,
                    ' so the name round-trips between the two methods.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(n.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If n.Attributes.GetNamedItem("key").Value = "AutorizaDescuentoColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(n.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next


        Dim borrar As String

    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, with no recursion, so controls inside
    ''' containers are left alone. Each child gets Salir on its KeyPress. Its font and fore color
    ''' are chosen by its exact runtime type name, so a subclass with a different name is skipped.
    ''' For example, with TAMANO1 = 8 a TextBox gets an 8.25-point font in CONCOLOR1.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim fun As New Funcion.Funcion
        Dim resupe1, resupe2, huawei1, huawei2 As Single
        resupe1 = TAMANO1 + 0.25
        resupe2 = TAMANO2 + 0.25
        huawei1 = TAMANO3 + 0.25
        huawei2 = TAMANO4 + 0.25
        For Each n As Control In elControl.Controls
            AddHandler n.KeyPress, AddressOf Salir
            If n.GetType.Name = "TextBox" Or n.GetType.Name = "RadioButton" Or n.GetType.Name = "TxtConta" Or n.GetType.Name = "ComboBox" Or n.GetType.Name = "TxtMoneda" Then
                n.Font = New Font("Microsoft Sans Serif", resupe1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The ColorRed, ColorGreen and ColorBlue results from CONCOLOR1 are passed as the
                ' red, green and blue arguments of FromArgb.
                n.ForeColor = (Color.FromArgb(fun.ColorRed(CONCOLOR1), fun.ColorGreen(CONCOLOR1), fun.ColorBlue(CONCOLOR1)))

            End If
            ' Labels and group boxes use the second size and color pair.
            If n.GetType.Name = "Label" Or n.GetType.Name = "GroupBox" Then
                n.Font = New Font("Microsoft Sans Serif", resupe2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                n.ForeColor = (Color.FromArgb(fun.ColorRed(CONCOLOR2), fun.ColorGreen(CONCOLOR2), fun.ColorBlue(CONCOLOR2)))

            End If

            If n.GetType.Name = "CheckBox" Then
                n.Font = New Font("Microsoft Sans Serif", resupe1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                n.ForeColor = (Color.FromArgb(fun.ColorRed(CONCOLOR4), fun.ColorGreen(CONCOLOR4), fun.ColorBlue(CONCOLOR4)))
            End If
            ' Buttons use TAMANO3 and CONCOLOR3; the value computed from TAMANO4 is not applied to
            ' any control type here.
            If n.GetType.Name = "Button" Then
                n.Font = New Font("Microsoft Sans Serif", huawei1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                n.ForeColor = (Color.FromArgb(fun.ColorRed(CONCOLOR3), fun.ColorGreen(CONCOLOR3), fun.ColorBlue(CONCOLOR3)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Attached to every top-level control by AsignarEventos, so Esc (character 27) closes the form
    ''' from any of them. The field-specific KeyPress handlers also run for the same key.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim strKeyAscii As Short

        strKeyAscii = Asc(e.KeyChar)
        If strKeyAscii = 27 Then Call Me.Close()
    End Sub


    ''' <summary>
    ''' Repaints so OnPaintBackground uses the new color, then keeps both color names for the
    ''' closing handler to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub


    ''' <summary>
    ''' Paints the client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of calling the base background painting.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bShadeBrush As Brush

        ' LinearGradientBrush throws on a rectangle with zero width or height, as when the form is
        ' minimized. The empty Catch lets that paint pass silently, and Finally disposes any brush
        ' that was created.
        Try
            bShadeBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bShadeBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not bShadeBrush Is Nothing Then bShadeBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Sets both buttons to Enabled = False.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
    End Sub
    ''' <summary>
    ''' Sets both buttons to Enabled = True. It is called on load and after a machine code
    ''' validates, and TextBox4's Enter handling reads cmdGrabar.Enabled to pick the next field.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
    End Sub
    ''' <summary>
    ''' "0" is the no-message value. It lets the result of validacion_codigo_tabla_dependiente be
    ''' passed straight in, so nothing shows when that result is "0". Setting these WinPopup1
    ''' properties is the only display step taken here.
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
    ''' Only the first call while CargarDatos is True reloads the machines for the company and binds
    ''' them; later calls do nothing until the flag is set back.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            ds.Clear()
            ds = sentPc.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If


    End Sub
    ''' <summary>
    ''' Clears the visible fields and resets both amounts to 0. TextBox4.Tag and TextBox5.Tag keep
    ''' their codes until the next lookup sets them.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""

        TextBox2.Text = ""
        TextBox4.Text = ""
        Label5.Text = ""
        TextBox5.Text = ""
        TextBox8.Text = ""
        Label13.Text = ""

        TxtMoneda1.Text = 0
        TxtMoneda2.Text = 0


        ' The decimal count is reapplied after the text reset, so both amounts keep the company's
        ' decimal setting.
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        activo = 0

    End Sub
    Public Sub texto()
        Label1.Text = "Ip/Nro.Máquina"
        Label2.Text = "Nombre"
        Label4.Text = "Sucursal"
        Label30.Text = "Porcentaje de Descuento a conceder"

        Label7.Text = "Total Descuento concedido"
        ' Grabar compares cmdGrabar.Text with "&Grabar", so changing this caption also stops the
        ' save call.
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"
        Tool.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")

        Label6.Text = "Tipo Comprobante"


    End Sub

    ''' <summary>
    ''' Loads the XML file again, rewrites the three values for this form and saves it. Only add
    ''' entries already in the file are changed, so a missing key is never created.
    ''' </summary>
    Private Sub AutorizaDescuento_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assem As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim AssemblyPath As String = assem.Location
        Dim strDirectorio As String
        strDirectorio = AssemblyPath
        strDirectorio = Path.GetDirectoryName(AssemblyPath)
        Dim f As New FileInfo(strDirectorio & "\ElriVo.xml")
        Dim xml As New XmlDocument()
        xml.Load(f.FullName)
        For Each n As XmlNode In xml("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = "AutorizaDescuento" Then
                    ' Any state other than maximized, including minimized, is stored as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        n.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        n.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If n.Attributes.GetNamedItem("key").Value = "AutorizaDescuentoColor1" Then
                    n.Attributes.GetNamedItem("value").Value = color1
                End If
                If n.Attributes.GetNamedItem("key").Value = "AutorizaDescuentoColor2" Then
                    n.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        xml.Save(f.FullName)
    End Sub


    ''' <summary>
    ''' AsignarEventos runs first so controls are styled before the captions and settings are
    ''' applied. CargarVentasConfig runs last and supplies the discount ceiling that Grabar needs.
    ''' </summary>
    Private Sub AutorizaDescuento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()

        DeshabilitarBotones()
        CargarVentasConfig()
    End Sub


    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub AutorizaDescuento_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Checks the machine code, then the branch, then the ceiling, and stops at the first failure
    ''' with a message and focus on the field to fix. After that the form is cleared and closed,
    ''' whether the update succeeded or not.
    ''' </summary>
    Public Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Debe cargar un codigo....")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox4.Text.Trim = "" Then
            Mensaje("Debe cargar un codigo de Sucursal....")
            TextBox4.Focus()
            Exit Sub
        End If
        ' TxtMoneda2 holds the stored total plus the new percentage. For example, stored 5 plus
        ' entered 3 gives 8: that passes with a ceiling of 10 and is rejected with a ceiling of 7.
        If TxtMoneda2.ValorDecimal > PorcientoDescuento Then
            Mensaje("El total de descuento no puede exceder el limite de descuentos a conceder")
            TxtMoneda1.Focus()
            Exit Sub
        End If

            If Me.cmdGrabar.Text = "&Grabar" Then
                ' Passes the branch code from TextBox4.Tag, the voucher code from TextBox5.Tag,
                ' and the base values of the entered percentage and of the new total.
                If sentDetallePc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Principal.UsuCodigo) Then
                    Mensaje("Se ha modificado correctamente")
                Else
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If

            End If

        Limpiar()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clears the fields and returns focus to the machine code without closing the form.
    ''' </summary>
    Public Sub Cancelar()

        Limpiar()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Copies one machine's data into the fields. TextBox1 is bound to the IP column so its text
    ''' can be used to load that machine's branch row into DsMover, and the branch fields are bound
    ''' to that row. The text-box bindings are then removed at once, which leaves the copied values
    ''' in place as plain text. Label5 stays bound.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)

        TextBox1.DataBindings.Clear()

        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()


        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.IP"))
        ' The previous DsMover is disposed and cleared before being replaced, so no earlier result
        ' remains attached.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentPc.DsRecorrerDescripcion(Principal.SucCodigo, TextBox1.Text, Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.Nombre"))
        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.Numsucursal"))
        TextBox4.DataBindings.Add(New Binding("Tag", DsMover, "Table.Codsucursal"))
        Label5.DataBindings.Add(New Binding("Text", DsMover, "Table.Dessucursal"))


        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()


    End Sub

    ''' <summary>
    ''' Does the same as AsignarDataBinds, but looks up the branch row by the given value instead of
    ''' a bound IP.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()

        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentPc.DsRecorrerDescripcion(Principal.SucCodigo, parametro_busqueda, Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.Nombre"))
        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.Numsucursal"))
        TextBox4.DataBindings.Add(New Binding("Tag", DsMover, "Table.Codsucursal"))
        Label5.DataBindings.Add(New Binding("Text", DsMover, "Table.Dessucursal"))

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox4.DataBindings.Clear()


    End Sub

    ''' <summary>
    ''' A key is swallowed unless it appears in Principal.StringCadena, compared without case. Enter
    ''' moves focus only if character 13 is itself in that string; otherwise it is set to 0 and
    ''' swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim strKeyAscii As Short

        strKeyAscii = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(strKeyAscii), CompareMethod.Text) = 0 Then
            strKeyAscii = 0
        ElseIf strKeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If

        If strKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim strKeyAscii As Short

        strKeyAscii = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(strKeyAscii), CompareMethod.Text) = 0 Then
            strKeyAscii = 0
        ElseIf strKeyAscii = 13 Then
            TextBox4.Focus()
        End If

        If strKeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim strKeyAscii As Short

        strKeyAscii = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(strKeyAscii), CompareMethod.Text) = 0 Then
            strKeyAscii = 0
        ElseIf strKeyAscii = 13 Then

            TextBox4.Focus()

        End If

        If strKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Besides the filtering and Enter handling used by the other fields, '*' (42) opens a branch
    ''' search. If '*' is not in StringCadena it has already become 0, so the search never opens.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim strKeyAscii As Short

        strKeyAscii = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(strKeyAscii), CompareMethod.Text) = 0 Then
            strKeyAscii = 0
        ElseIf strKeyAscii = 13 Then
            If cmdGrabar.Enabled Then
                cmdGrabar.Focus()
            Else
                TextBox5.Focus()
            End If
        End If

        If strKeyAscii = 42 Then

            Dim oBuscar As BuscarCodigo = New BuscarCodigo()
            Dim oFuncion As Funcion.Funcion = New Funcion.Funcion()

            ' The shared Principal search fields name the SUCURSAL table and its code, number and
            ' description columns. They are filled before ShowDialog opens the search dialog.
            Principal.CodigoBus = "CODSUCURSAL"
            Principal.DescripcionBus = "DESSUCURSAL"
            Principal.NumCodigoBus = "NUMSUCURSAL"
            Principal.NombretablaBus = "SUCURSAL"

            oBuscar.Text = "Sucursal"

            oBuscar.ShowDialog()

            If oBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim oParametros As parametros = oBuscar.ResultadoBusqueda

                ' The chosen code goes into Tag, the branch number into Text and the description
                ' into Label5, matching what TextBox1_Validated fills in.
                TextBox4.Tag = oParametros.CodBuscar
                TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox4.Tag, Principal.EmpCodigo, True)
                Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox4.Tag, Principal.EmpCodigo, True)

            End If
            oBuscar.Dispose()
            e.Handled = True
        End If
        If strKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The arrow keys move through a fixed ring: TextBox1, TextBox2, TextBox4, TextBox5, TxtMoneda1
    ''' and back to TextBox1. Up on TextBox1 goes to TextBox4.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case Windows.Forms.Keys.Down
                TextBox2.Focus()
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox1.Focus()
            Case Windows.Forms.Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox2.Focus()
            Case Windows.Forms.Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox2.Focus()
            Case Windows.Forms.Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs only for a non-empty code. It uppercases the code and takes the machine name from PC.
    ''' An empty name means the code does not exist, and the method stops there. Otherwise it fills
    ''' the branch from the machine row. If the machine has an active detail row, it loads that
    ''' row's voucher and stored total discount and sends focus to the percentage field.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Length > 0 Then
            TextBox1.Text = TextBox1.Text.ToUpper
            TextBox2.Text = ""
            TextBox2.Text = sentFuncion.Descripcion_Tabla("NOMBRE", "PC", "IP", TextBox1.Text, Principal.EmpCodigo, True)
            If TextBox2.Text = "" Then
                Me.Mensaje("Codigo no existe...Verifique!!!")
                TextBox1.Focus()
                Exit Sub
            End If

            ' The branch code comes from the PC row and is kept in Tag; the displayed number and
            ' description are then looked up from SUCURSAL with that code.
            TextBox4.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "PC", "IP", TextBox1.Text, Principal.EmpCodigo, True)
            TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox4.Tag, Principal.EmpCodigo, True)
            Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox4.Tag, Principal.EmpCodigo, True)
            Me.DeshabilitarBotones()

            If sentDetallePc.ActivoDetPc_sincomprobante(TextBox1.Text.Trim, TextBox4.Tag, Principal.EmpCodigo) Then

                ' The extra filter is appended as text to the company argument. The row must match
                ' this branch and have ACTIVO=1, and its voucher code goes into TextBox5.Tag.
                TextBox5.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "DETPC", "IP", TextBox1.Text, Principal.EmpCodigo & " AND CODSUCURSAL = " & TextBox4.Tag & " AND ACTIVO=1", True)
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox5.Tag, Principal.EmpCodigo, True)
                ' The description is looked up by voucher number (TextBox5.Text), not by code.
                Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, Principal.EmpCodigo, True)
                totaldes = sentFuncion.TraeImporte("TOTALDESCUENTO", "DETPC", "IP", TextBox1.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & TextBox5.Tag & " AND CODSUCURSAL = " & TextBox4.Tag & " ")
                ' The decimal count is set before the total is assigned, so the stored value is
                ' displayed with the company's importe decimals.
                TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
                TxtMoneda2.Text = totaldes
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)

                TxtMoneda1.Focus()
            Else
                Mensaje("La máquina no está activa...Verifique!!!")
                TextBox1.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' The helper's result goes straight to Mensaje, so a result of "0" produces no popup.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        Me.Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox4, Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo))


    End Sub

    ''' <summary>
    ''' Works like the branch field's '*' search, but against TIPOCOMPROBANTE. Enter goes to the
    ''' percentage field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim strKeyAscii As Short

        strKeyAscii = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(strKeyAscii), CompareMethod.Text) = 0 Then
            strKeyAscii = 0
        ElseIf strKeyAscii = 13 Then

            TxtMoneda1.Focus()
        End If
        If strKeyAscii = 42 Then
            Dim oBuscar As BuscarCodigo = New BuscarCodigo()
            Dim oFuncion As Funcion.Funcion = New Funcion.Funcion()
            Principal.CodigoBus = "CODCOMPROBANTE"
            Principal.DescripcionBus = "DESCOMPROBANTE"
            Principal.NumCodigoBus = "NUMTIPOCOMPRO"
            Principal.NombretablaBus = "TIPOCOMPROBANTE"

            oBuscar.Text = "Tipo de Comprobantes"

            oBuscar.ShowDialog()

            If oBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim oParametros As parametros = oBuscar.ResultadoBusqueda

                TextBox5.Tag = oParametros.CodBuscar
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox5.Tag, Principal.EmpCodigo, True)
                Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, Principal.EmpCodigo, True)

            End If
            oBuscar.Dispose()

            e.Handled = True
        End If
        If strKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim strKeyAscii As Short

        strKeyAscii = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(strKeyAscii), CompareMethod.Text) = 0 Then
            strKeyAscii = 0
        ElseIf strKeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If

        If strKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case Windows.Forms.Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Stops with a message when no voucher type is entered; otherwise it asks sentDetallePc
    ''' whether a DETPC row exists for this machine, branch and voucher.
    ''' </summary>
    Public Sub GrabarDetPc()

        If TextBox5.Text.Trim = "" Then
            Me.Mensaje("No se ha cargado un Tipo de Comprobante valido")
            TextBox5.Focus()
            Exit Sub
        Else
            If sentDetallePc.ExisteDetPc(TextBox1.Text, TextBox4.Tag, Principal.EmpCodigo, TextBox5.Tag) Then
            End If

        End If

    End Sub

    ''' <summary>
    ''' Validates the voucher against TIPOCOMPROBANTE, then requires an active detail row for that
    ''' voucher. totaldes is refreshed here, but TxtMoneda2 is only rewritten when TxtMoneda1 is
    ''' validated.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        If TextBox5.Text.Length > 0 Then

            Me.Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox5, Label13, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))


            If sentDetallePc.ActivoDetPc(TextBox1.Text.Trim, TextBox4.Tag, Principal.EmpCodigo, TextBox5.Tag) Then
                totaldes = sentFuncion.TraeImporte("TOTALDESCUENTO", "DETPC", "IP", TextBox1.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & TextBox5.Tag & " AND CODSUCURSAL = " & TextBox4.Tag & " ")

                TxtMoneda1.Focus()
            Else
                Mensaje("La máquina no está activa...Verifique!!!")
                TextBox1.Focus()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Unlike the text fields, no character filtering happens here; Enter only moves focus to the
    ''' save button.
    ''' </summary>
    Private Sub txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim strKeyAscii As Short

        strKeyAscii = Asc(e.KeyChar)
        If strKeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If strKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox5.Focus()
            Case Windows.Forms.Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub
    ''' <summary>
    ''' Adds the entered percentage to the stored total and shows the sum in TxtMoneda2. A sum over
    ''' the ceiling only triggers a warning here; Grabar is what refuses it.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        Dim porcientoIngresado As Decimal
        ' Implicit conversion from the text; text that is not a number raises an exception at this
        ' point.
        porcientoIngresado = TxtMoneda1.Text
        'validar que el porciento sea menor o igual al limite a conceder

        totaldes = sentFuncion.TraeImporte("TOTALDESCUENTO", "DETPC", "IP", TextBox1.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & TextBox5.Tag & " AND CODSUCURSAL = " & TextBox4.Tag & " ")

        Dim descontado As Decimal

        ' For example, stored 4.5 and entered 2 give 6.5. With a ceiling of 5 the warning appears,
        ' but 6.5 stays in TxtMoneda2.
        descontado = totaldes
        descontado = descontado + porcientoIngresado

        TxtMoneda2.Text = descontado
        TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        If descontado > PorcientoDescuento Then
            Mensaje("El total de descuento no puede exceder el limite de descuentos a conceder")
        End If


    End Sub


    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub
    ''' <summary>
    ''' Reads the company's sales configuration. If there are several rows, the last one's values
    ''' remain. The inner Finally always closes the reader, and the outer Catch swallows any
    ''' failure. In that case the fields keep their previous values, which are 0 on first load, and
    ''' a ceiling of 0 makes Grabar reject any positive total.
    ''' </summary>
    Public Sub CargarVentasConfig()

        Try

            dr = sentventas.BuscarConfiguracion(Principal.EmpCodigo)
            Try
                While dr.Read
                    ' Implicit conversion of each column: a DBNull throws, and the inner Catch
                    ' ends the loop, leaving any later fields unassigned.
                    VencimientoFactura = dr.Item("VencimientoFactura")
                    PorcientoDescuento = dr.Item("PorcientoDescuento")
                    ControlLimite = dr.Item("ControlLimite")
                    ModificaPrecio = dr.Item("ModificaPrecio")
                    StockNegativo = dr.Item("StockNegativo")
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try

    End Sub

End Class
End Namespace
