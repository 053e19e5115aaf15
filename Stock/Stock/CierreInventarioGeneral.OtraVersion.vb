' Closes the general inventory of one branch as of a chosen date, after two confirmations, by
' passing the branch, date, currency and exchange rates to the inventory layer. On load the form
' restores its window state and gradient colours from ElriVo.xml, styles its child controls and
' fills in the logged-in branch, today's date, the default currency and that day's rates. Editing
' the branch or date re-runs lookups through the shared helper, and a valid new date reloads the
' rates. On closing, the window state and the picked colours are written back to the same XML
' entries. Every user message goes through Mensaje, which ignores the string "0".
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.DataRow
Imports System.IO
Imports System.Xml
Imports System.Reflection
Namespace stock
''' <summary>
''' Dialog that closes the general inventory of the branch in TextBox2.Tag as of the date in
''' TextBox4. Window state and gradient colours are kept in ElriVo.xml.
''' </summary>
Public Class CierreInventarioGeneral
    ''' <summary>
    ''' Shared helper used by the load, validation and closing steps for table lookups, the default
    ''' currency and the exchange-rate query.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Performs the closing itself; its result codes 0, 1 and 2 are turned into messages by Cerrar
    ''' and CerrarConAjustes.
    ''' </summary>
    Dim sentInventario As New SentInventario.Inventario
    Dim campo_clave_tablas As String
    Dim DesdeDiario As Long
    Dim HastaDiario As Long
    ''' <summary>
    ''' Colour names captured by ColorChanged and written back to the
    ''' CierreInventarioGeneralColor1/Color2 entries when the form closes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' The text "0" means there is nothing to report, so callers such as TextBox2_Validated can
    ''' pass a helper's result straight in; any other text shows in the popup, which fades and hides
    ''' itself.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        If mensaje_a_desplegar <> "0" Then
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupGosth = True
            WinPopup1.WinPopupAutoHide = True
        End If
    End Sub

    ''' <summary>
    ''' Refresh forces OnPaintBackground to repaint with the new gradient; the colours are stored by
    ''' Color.Name so Closing can save them as text.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient between the two colour pickers; errors
    ''' while building or filling the brush are ignored, and the brush is disposed in Finally either
    ''' way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim linGrBrush As Drawing.Brush
        Try
            linGrBrush = New Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linGrBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not linGrBrush Is Nothing Then linGrBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Visits only the direct children of elControl, without recursing, so controls nested inside a
    ''' container are neither restyled nor given the Escape handler. Each font size is its TAMANO
    ''' setting plus 0.25 points, so a setting of 8 gives 8.25. Each colour is built from the red,
    ''' green and blue parts the helper takes from a CONCOLOR setting.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim objFuncion As New Funcion.Funcion
        Dim Fuente As Single = CType(TAMANO1, Double) + 0.25
        Dim Fuente2 As Single = CType(TAMANO2, Double) + 0.25
        Dim Fuente3 As Single = CType(TAMANO3, Double) + 0.25
        Dim Fuente4 As Single = CType(TAMANO4, Double) + 0.25
        For Each lctrControl As Control In elControl.Controls
            ' Lets Escape close the form while focus is on any of these children.
            AddHandler lctrControl.KeyPress, AddressOf Salir
            ' Matching is on the exact runtime type name, so a control of a derived class with
            ' another name keeps its designer font and colour.
            If (lctrControl.GetType.Name = "TextBox" Or lctrControl.GetType.Name = "RadioButton" Or lctrControl.GetType.Name = "TxtConta" Or lctrControl.GetType.Name = "ComboBox" Or lctrControl.GetType.Name = "TxtMoneda") Then
                lctrControl.Font = New Font("Microsoft Sans Serif", Fuente, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                lctrControl.ForeColor = Color.FromArgb(objFuncion.ColorRed(CType(CONCOLOR1, String)), objFuncion.ColorGreen(CType(CONCOLOR1, String)), objFuncion.ColorBlue(CType(CONCOLOR1, String)))
            End If
            If (lctrControl.GetType.Name = "Label" Or lctrControl.GetType.Name = "GroupBox") Then
                lctrControl.Font = New Font("Microsoft Sans Serif", Fuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                lctrControl.ForeColor = Color.FromArgb(objFuncion.ColorRed(CType(CONCOLOR2, String)), objFuncion.ColorGreen(CType(CONCOLOR2, String)), objFuncion.ColorBlue(CType(CONCOLOR2, String)))
            End If
            If (lctrControl.GetType.Name = "CheckBox") Then
                lctrControl.Font = New Font("Microsoft Sans Serif", Fuente, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                lctrControl.ForeColor = Color.FromArgb(objFuncion.ColorRed(CType(CONCOLOR4, String)), objFuncion.ColorGreen(CType(CONCOLOR4, String)), objFuncion.ColorBlue(CType(CONCOLOR4, String)))
            End If
            If (lctrControl.GetType.Name = "Button") Then
                lctrControl.Font = New Font("Microsoft Sans Serif", Fuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                lctrControl.ForeColor = Color.FromArgb(objFuncion.ColorRed(CType(CONCOLOR3, String)), objFuncion.ColorGreen(CType(CONCOLOR3, String)), objFuncion.ColorBlue(CType(CONCOLOR3, String)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly. Errors are not caught, so a missing file
    ''' or missing configuration/Usuario node fails the Load handler. Only "add" entries with these
    ''' three keys are used.
    ''' </summary>
    Public Sub Configuraciones()
        Dim assem As Assembly = Assembly.GetExecutingAssembly()
        Dim arch As String = assem.Location
        Dim CurrentPath As String = arch
        CurrentPath = IO.Path.GetDirectoryName(arch)
        Dim f2 As New System.IO.FileInfo(CurrentPath & "\ElriVo.xml")
        Dim sr2 = New Xml.XmlDocument
        sr2.Load(f2.FullName)
        ' Any value other than "1" for the window key means a normal window, and a key that is
        ' missing from the file leaves the designer state and colours as they are.
        For Each nodo_configuration As Xml.XmlNode In sr2.Item("configuration").Item("Usuario")
            If (nodo_configuration.Name = "add") Then
                If (nodo_configuration.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral") Then
                    If (nodo_configuration.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (nodo_configuration.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1") Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo_configuration.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (nodo_configuration.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2") Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo_configuration.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reloads ElriVo.xml from the same folder that Configuraciones read, overwrites only the
    ''' values of entries that already exist, and saves the whole document, so keys absent from the
    ''' file are never added.
    ''' </summary>
    Private Sub CierreInventarioGeneral_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assem As Assembly = Assembly.GetExecutingAssembly()
        Dim arch As String = assem.Location
        Dim CurrentPath As String = arch
        CurrentPath = IO.Path.GetDirectoryName(arch)
        Dim f2 As New System.IO.FileInfo(CurrentPath & "\ElriVo.xml")
        Dim sr2 = New Xml.XmlDocument
        sr2.Load(f2.FullName)
        For Each nodo_configuration As Xml.XmlNode In sr2.Item("configuration").Item("Usuario")
            If (nodo_configuration.Name = "add") Then
                If (nodo_configuration.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral") Then
                    ' Uses the same encoding Configuraciones reads back: "1" for maximized, "0"
                    ' for anything else.
                    If (Me.WindowState = FormWindowState.Maximized) Then
                        nodo_configuration.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo_configuration.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (nodo_configuration.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1") Then
                    nodo_configuration.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (nodo_configuration.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2") Then
                    nodo_configuration.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        sr2.Save(f2.FullName)
    End Sub
    ''' <summary>
    ''' Attached to every direct child by AsignarEventos, so ASCII 27 (Escape) closes the form from
    ''' any of them.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds the date with literal slashes and zero-padded parts, so the fifth day of the third
    ''' month gives "05/03/" followed by the four-digit year, whatever the regional date separator
    ''' is.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String
        Fecha = Format(Now, "dd")
        Fecha = Fecha & "/" & Format(Now, "MM")
        Fecha = Fecha & "/" & Format(Now, "yyyy")
        Return Fecha
    End Function

    ''' <summary>
    ''' Hides the currency and rate boxes, but their bound values are still read by
    ''' CerrarConAjustes; the labels carry the standing warnings shown before the process is run.
    ''' </summary>
    Private Sub Limpiar()
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox4.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TextBox6.Visible = False
        TxtMoneda1.Visible = False
        TxtMoneda2.Visible = False
        Label1.Text = "REALICE BACKUP DE LOS DATOS ANTES DE CORRER ESTE PROCESO"
        Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE SE HAYAN GRABADO Y" & vbCrLf
        Label2.Text = Label2.Text & " VERIFICADO TODOS LOS DATOS REFERENTES AL INVENTARIO "
    End Sub

    ''' <summary>
    ''' Order matters: Limpiar clears the fields first, the branch code goes into TextBox2.Tag while
    ''' its NUMSUCURSAL number is shown as Text, and the date is filled before MonedaPredeterminada
    ''' because the rate lookup reads TextBox4.Text.
    ''' </summary>
    Private Sub CierreInventario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Configuraciones()
        AsignarEventos(Me)
        TextBox2.Tag = (SucCodigo)
        TextBox2.Text = sentFuncion.Validar_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), CStr(EmpCodigo))
        Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        TextBox4.Text = funFecha()
        MonedaPredeterminada()
        cmdCierre.Focus()
    End Sub
    ''' <summary>
    ''' Binds TextBox6 to the default currency row in the table named "Table": the shown number goes
    ''' to Text and the code to Tag, and the code is what the rate query and CerrarConAjustes use.
    ''' Any exception is swallowed, and the Finally block warns whenever no currency ended up shown.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsDatosMoneda As New DataSet
            dsDatosMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", dsDatosMoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsDatosMoneda, "Table.CODMONEDA"))
            ' Runs only after the binding so that TextBox6.Tag already holds the currency code.
            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Looks up the selling rates of the currency in TextBox6.Tag for the date in TextBox4 and
    ''' binds them to the two hidden rate boxes. The Finally block warns when either box is empty,
    ''' which also covers an exception, for example when CLng cannot convert an empty Tag.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsDatosCotizacion As New DataSet
            dsDatosCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox6.Tag), TextBox4.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsDatosCotizacion, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dsDatosCotizacion, "Table.Cotizacion2venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox4.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is zeroed and swallowed. Enter (13) moves focus to
    ''' cmdCierre, and '*' (42) opens the BuscarCodigo search; on OK the found code, number and
    ''' description replace the branch in Tag, Text and Label5.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then
            cmdCierre.Focus()
        End If
        If KeyAscii = 42 Then
            Dim opc As New BuscarCodigo
            Dim Funcion As New Funcion.Funcion

            ' The search form takes its table and column names from these shared variables, so
            ' they must be set before ShowDialog.
            CodigoBus = "CODSUCURSAL"
            DescripcionBus = "DESSUCURSAL"
            NumCodigoBus = "NUMSUCURSAL"
            NombretablaBus = "SUCURSAL"
            opc.Text = "Cobrador"
            opc.ShowDialog()
            If opc.DialogResult = DialogResult.OK Then
                Dim param As parametros = opc.ResultadoBusqueda
                TextBox2.Tag = param.CodBuscar
                TextBox2.Text = param.NumBuscar
                Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", param.CodBuscar, EmpCodigo)
            End If
            opc.Dispose()
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            cmdCierre.Focus()
        End If
        ' '*' puts today's date back; the rates are not reloaded here but when the field is
        ' validated.
        If KeyAscii = 42 Then
            TextBox4.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha de Cierre")
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' With only two input fields, Up and Down both move focus to the other one.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The helper's result goes straight to Mensaje, so a "0" result shows nothing.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdCierre, TextBox2, Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' A blank date is left alone, an invalid one keeps focus in the field, and a valid one
        ' reloads the rates for that date.
        If TextBox4.Text.Trim <> "" Then
            If Not IsDate(TextBox4.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox4.Focus()
            Else
                MonedaCotizacion()
            End If
        End If
    End Sub

    Private Sub cmdGenerar_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmdCierre.ForeColor = Color.Black
    End Sub

    Private Sub cmdCancelar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdCierre.ForeColor = Color.LightSeaGreen
    End Sub

    Private Sub cmdSalir_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmdSalir.ForeColor = Color.Black
    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdSalir.ForeColor = Color.LightSeaGreen
    End Sub

    Private Sub cmdGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Mensaje As New frmMensaje
        Mensaje.lblMensaje.Text = "Desea Cerrar el Inventario?"
        Mensaje.ShowDialog()
        If Mensaje.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            Cerrar()
        End If
        Mensaje.Dispose()
    End Sub
    ''' <summary>
    ''' Closes without adjustments using the branch code in TextBox2.Tag and the date text; 0 means
    ''' success, 1 failure and 2 nothing to close, and any other value shows no message.
    ''' </summary>
    Public Sub Cerrar()
        Dim intResultado As Long
        intResultado = sentInventario.CierreInventarioGeneral(UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox4.Text)
        Select Case intResultado
            Case 0
                Mensaje("Inventario General cerrado correctamente")
            Case 1
                Mensaje("El inventario General no se ha cerrado, vuelva a intentarlo")
            Case 2
                Mensaje("No existen registros de Inventario General disponibles para el cierre")
        End Select
    End Sub
    ''' <summary>
    ''' Resolves the voucher type whose NUMTIPOCOMPRO is "AJA" and the concepts numbered "1" and
    ''' "2", passed as the entry and exit concepts. It sends them with both the global SucCodigo and
    ''' the selected branch from TextBox2.Tag, the date text, the machine IP, the currency code in
    ''' TextBox6.Tag and the base values of the two rate boxes. The result codes are read the same
    ''' way as in Cerrar.
    ''' </summary>
    Public Sub CerrarConAjustes()
        Dim intResultado As Long
        Dim ComAjustes As Long
        Dim lngConceptoEntrada As Long
        Dim lngConceptoSalida As Long
        ComAjustes = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "AJA", EmpCodigo)
        lngConceptoEntrada = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "1", EmpCodigo)
        lngConceptoSalida = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "2", EmpCodigo)
        intResultado = sentInventario.CierreInventarioGeneralConAjuste(SucCodigo, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox4.Text, IpMaquina, ComAjustes, lngConceptoEntrada, lngConceptoSalida, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase)
        Select Case intResultado
            Case 0
                Mensaje("Inventario General cerrado correctamente")
            Case 1
                Mensaje("El inventario General no se ha cerrado, vuelva a intentarlo")
            Case 2
                Mensaje("No existen registros de Inventario General disponibles para el cierre")
        End Select
    End Sub


    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Needs two confirmations: Yes in the first dialog, then exactly "SI" in the second dialog's
    ''' TextBox19. Any other answer closes nothing, and both dialogs are disposed afterwards.
    ''' </summary>
    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        Dim Mensaje As New frmMensaje
        Mensaje.lblMensaje.Text = "Desea Cerrar el Inventario?"
        Mensaje.ShowDialog()
        If Mensaje.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            Dim mensaje2 As New frmMensajeSiNo
            mensaje2.Label35.Text = "ESTE CIERRE PUEDE GENERAR AJUSTES AUTOMATICOS, DESEA EJECUTAR ESTE PROCESO?"
            mensaje2.ShowDialog()
            If mensaje2.TextBox19.Text = "SI" Then
                CerrarConAjustes()
            Else

            End If
            mensaje2.Dispose()
        End If
        Mensaje.Dispose()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
End Class
End Namespace
