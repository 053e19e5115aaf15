' Gives the supplier-debit form its look, its saved window settings and its startup modes.
' Configuraciones reads the window state and the two gradient colors from ElriVo.xml, which sits
' beside the executable, and the Closing handler writes them back. The color pickers keep Color1
' and Color2 current between those two moments. Load styles the child controls, sets captions and
' then picks one of three modes from Tag: entering a new purchase, browsing records for one
' purchase code, or browsing every record of the company. Option Compare Text makes all the string
' comparisons below case-insensitive, including the type-name and key checks.
Option Compare Text

Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Imports MetroFramework
Imports Funcion

Namespace stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles both pickers. Refresh repaints through OnPaintBackground with the new colors, and
    ''' Color1 and Color2 keep each color's Name so the Closing handler can store it and
    ''' Configuraciones can rebuild it with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background fill. LinearGradientBrush throws on an empty rectangle,
    ''' such as a minimized window's. The empty Catch then just skips painting, and Finally still
    ''' disposes the brush whenever one was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        ' Create the brush.

        Dim backBrush As Brush = Nothing

        Try

            backBrush = New System.Drawing.Drawing2D. _
                LinearGradientBrush(Me.ClientRectangle, _
                                    TopLeftColor.Color, _
                                    BottomRightColor.Color, _
                                    System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(backBrush, Me.ClientRectangle)

        Catch
        Finally
            If backBrush IsNot Nothing Then
                backBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so any size change needs a full repaint.
    ''' Without it, only newly exposed strips would be painted and the bands would no longer line
    ''' up.
    ''' </summary>
    Private Sub DebitosProveedores_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Walks the add entries under configuration/Usuario and applies the three keys this form owns.
    ''' A value of "1" maximizes the window and any other value restores it to normal. A missing
    ''' file, or a missing configuration or Usuario element, raises an exception. Load calls this
    ''' last, so the saved state and colors win over anything set earlier during startup.
    ''' </summary>
    Public Sub Configuraciones()
        Dim assem As Assembly = Assembly.GetExecutingAssembly()
        Dim strEnsayo As String
        Dim strRun As String
        Dim strAppPath As String
        strEnsayo = assem.Location
        strAppPath = strEnsayo
        strRun = System.IO.Path.GetDirectoryName(strEnsayo)
        ' The path comes from the executing assembly's folder, not the current directory, so the
        ' same file is found whichever folder the program was started from.
        Dim fiXml As New System.IO.FileInfo(strRun + "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(fiXml.FullName)

        Dim nodoXml As XmlNode

        ' Child nodes that are not add elements, such as comments, fail the name check and are
        ' skipped. Each add element must carry key and value attributes, or GetNamedItem returns
        ' Nothing and the access throws.
        For Each nodoXml In xmlDoc("configuration")("Usuario")
            If (nodoXml.Name = "add") Then
                If (nodoXml.Attributes.GetNamedItem("key").Value = "DebitosProveedores") Then
                    If (nodoXml.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (nodoXml.Attributes.GetNamedItem("key").Value = "DebitosProveedoresColor1") Then
                    TopLeftColor.Color = Drawing.Color.FromName(nodoXml.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If (nodoXml.Attributes.GetNamedItem("key").Value = "DebitosProveedoresColor2") Then
                    BottomRightColor.Color = Drawing.Color.FromName(nodoXml.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it loads the same file, rewrites the matching values and saves the
    ''' whole document over the original. Only Maximized is stored as "1", so a form closed while
    ''' minimized is saved as "0" and reopens normal. Any exception from loading or saving
    ''' propagates out of the closing event.
    ''' </summary>
    Private Sub DebitosProveedores_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim assem As Assembly = Assembly.GetExecutingAssembly()
        Dim strEnsayo As String
        Dim strRun As String
        Dim strAppPath As String
        strEnsayo = assem.Location
        strAppPath = strEnsayo
        strRun = System.IO.Path.GetDirectoryName(strEnsayo)
        Dim fiXml As New System.IO.FileInfo(strRun + "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(fiXml.FullName)

        Dim nodoXml As XmlNode

        ' Only entries that already exist in the file are rewritten; none are added. A key missing
        ' from ElriVo.xml is never persisted.
        For Each nodoXml In xmlDoc("configuration")("Usuario")
            If (nodoXml.Name = "add") Then
                If (nodoXml.Attributes.GetNamedItem("key").Value = "DebitosProveedores") Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodoXml.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodoXml.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (nodoXml.Attributes.GetNamedItem("key").Value = "DebitosProveedoresColor1") Then
                    ' Color1 and Color2 are written as they stand, in the form produced by
                    ' Color.Name in ColorChanged.
                    nodoXml.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (nodoXml.Attributes.GetNamedItem("key").Value = "DebitosProveedoresColor2") Then
                    nodoXml.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlDoc.Save(fiXml.FullName)
    End Sub

    ''' <summary>
    ''' Styles the direct children of elControl and hooks Escape on each. It does not recurse, so
    ''' controls nested inside a GroupBox or Panel get neither the font nor the handler. Types are
    ''' matched by their exact class name, so a subclass with another name is left alone. Each size
    ''' is the matching TAMANO value plus 0.25 points; for example, a TAMANO1 of 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim unFunciones As New Funcion.Funcion()
        Dim tamtex1, tamtex2, tambot1, tamcheque As Single
        tamtex1 = TAMANO1 + 0.25
        tamtex2 = TAMANO2 + 0.25
        tambot1 = TAMANO3 + 0.25
        tamcheque = TAMANO4 + 0.25
        Dim unControl As Control

        For Each unControl In elControl.Controls

            ' Load calls this once. Calling it again would attach a second Salir handler to every
            ' child.
            AddHandler unControl.KeyPress, AddressOf Salir

            ' Text-entry controls get size tamtex1 and color CONCOLOR1. Funcion's ColorRed,
            ' ColorGreen and ColorBlue split that setting into the three channels that FromArgb
            ' needs.
            If unControl.GetType.Name = "TextBox" Or unControl.GetType.Name = "RadioButton" Or unControl.GetType.Name = "TxtConta" Or unControl.GetType.Name = "ComboBox" Or unControl.GetType.Name = "TxtMoneda" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamtex1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Drawing.Color.FromArgb(unFunciones.ColorRed(CONCOLOR1), unFunciones.ColorGreen(CONCOLOR1), unFunciones.ColorBlue(CONCOLOR1))
            End If

            ' Label, GroupBox and Panel are styled as captions, with size tamtex2 and color
            ' CONCOLOR2.
            If unControl.GetType.Name = "Label" Or unControl.GetType.Name = "GroupBox" Or unControl.GetType.Name = "Panel" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamtex2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Drawing.Color.FromArgb(unFunciones.ColorRed(CONCOLOR2), unFunciones.ColorGreen(CONCOLOR2), unFunciones.ColorBlue(CONCOLOR2))
            End If

            ' CheckBox shares the text size tamtex1 but has its own color, CONCOLOR4.
            If unControl.GetType.Name = "CheckBox" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamtex1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Drawing.Color.FromArgb(unFunciones.ColorRed(CONCOLOR4), unFunciones.ColorGreen(CONCOLOR4), unFunciones.ColorBlue(CONCOLOR4))
            End If

            ' Buttons use tambot1, which is derived from TAMANO3, and color CONCOLOR3.
            If unControl.GetType.Name = "Button" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tambot1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Drawing.Color.FromArgb(unFunciones.ColorRed(CONCOLOR3), unFunciones.ColorGreen(CONCOLOR3), unFunciones.ColorBlue(CONCOLOR3))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Asc(27) is the Escape key. Closing the form runs DebitosProveedores_Closing, so pressing
    ''' Escape in any hooked child also saves the window settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim pulso As Short = Asc(e.KeyChar)

        If pulso = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse state: new, modify, delete, search and record navigation are enabled, while save and
    ''' cancel stay off.
    ''' </summary>
    Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub
    ''' <summary>
    ''' Edit state: save is the only button left enabled. Cancel is disabled too, so the edit can
    ''' only be left by saving or by closing the form.
    ''' </summary>
    Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdGrabar.Enabled = True
        cmdCancelar.Enabled = False
        cmdModificar.Enabled = False
        cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills in WinPopup1's title, which is always "ElriVo", its text, speed 25 and its auto-show,
    ''' Gosth and auto-hide flags. The caller supplies only the message.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_a_desplegar As String)
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True
    End Sub

#Region "Recorrer"


    ''' <summary>
    ''' Reloads only while cargarDatos is True and then resets the flag, so repeated calls do
    ''' nothing until other code sets it again. The result of DsRecorrerCodigo for the current
    ''' company feeds both the grid and the field bindings made by AsignarDataBinds.
    ''' </summary>
    Sub VerificarDatos()

        If cargarDatos = True Then
            Me.dsRecorrer.Clear()

            Me.dsRecorrer = sentDebitosProveedores.DsRecorrerCodigo(EmpCodigo)
            Me.DgCuotas.DataSource = Me.dsRecorrer

            AsignarDataBinds(dsRecorrer)
            cargarDatos = False
        End If

    End Sub

    ''' <summary>
    ''' Same guarded reload as VerificarDatos, but filtered by codigocompras as well as EmpCodigo.
    ''' Load uses this in Tag mode 2.
    ''' </summary>
    Sub VerificarDatosComprasExternas()

        If cargarDatos = True Then
            Me.dsRecorrer.Clear()

            Me.dsRecorrer = sentDebitosProveedores.DsRecorrerCodigoCompras(EmpCodigo, codigocompras)
            Me.DgCuotas.DataSource = Me.dsRecorrer

            AsignarDataBinds(dsRecorrer)
            cargarDatos = False
        End If

    End Sub

#End Region

#Region "Limpiar"
    ''' <summary>
    ''' Resets the form for a new entry and starts a new, column-less mIVA table. Defaults: TextBox8
    ''' is 0, TextBox9 is 5, the amount fields are 0 or blank, Crédito is checked and
    ''' CargarFormaPago is 3. Clearing DataBindings matters because WinForms throws when a property
    ''' that is already bound gets a second binding, which would break the next AsignarDataBinds.
    ''' TextBox8 is shown at one point and hidden again at the end, so it ends up hidden.
    ''' </summary>
    Public Sub limpiar()

        mIVA = New DataTable
        mIVA.Rows.Clear()
        TextBox8.Text = 0
        TextBox9.Text = 5
        TextBox17.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox25.Text = ""
        TextBox1.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label16.Text = ""
        Label17.Text = ""
        Label29.Text = ""
        Label21.Text = ""
        TxtMoneda4.Visible = False
        TxtMoneda5.Visible = False
        TextBox10.Visible = False
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TextBox8.Visible = True
        TextBox9.Visible = False
        TxtMoneda16.Text = ""
        TxtMoneda4.Text = 0
        TxtMoneda5.Text = 0
        TxtMoneda25.Text = 0
        NumericUpDown1.Value = 0
        TextBox22.Text = ""
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear()
        TxtMoneda14.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TextBox11.Text = ""
        TextBox13.Text = ""
        TxtMoneda16.DataBindings.Clear()
        RadioButton1.Checked = False
        RadioButton2.Checked = True
        TextBox8.Visible = False
        CargarFormaPago = 3
    End Sub

    ''' <summary>
    ''' Same reset as limpiar, except that the text of TextBox2 through TextBox7, TextBox13,
    ''' Label10, Label11, Label17, TxtMoneda1 and TxtMoneda2 is kept. The bindings of TxtMoneda1 and
    ''' TxtMoneda2 are still cleared.
    ''' </summary>
    Public Sub limpiar_compras()

        mIVA = New DataTable
        mIVA.Rows.Clear()
        TextBox8.Text = 0
        TextBox9.Text = 5
        TextBox17.Text = ""
        TextBox25.Text = ""
        TextBox1.Text = ""
        TextBox12.Text = ""
        Label9.Text = ""
        Label16.Text = ""
        Label29.Text = ""
        Label21.Text = ""
        TxtMoneda4.Visible = False
        TxtMoneda5.Visible = False
        TextBox10.Visible = False
        TxtMoneda3.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TextBox8.Visible = True
        TextBox9.Visible = False
        TxtMoneda16.Text = ""
        TxtMoneda4.Text = 0
        TxtMoneda5.Text = 0
        TxtMoneda25.Text = 0
        NumericUpDown1.Value = 0
        TextBox22.Text = ""
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear()
        TxtMoneda14.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TextBox11.Text = ""
        TxtMoneda16.DataBindings.Clear()
        RadioButton1.Checked = False
        RadioButton2.Checked = True
        TextBox8.Visible = False
        CargarFormaPago = 3
    End Sub

#End Region


    ''' <summary>
    ''' Sets the captions, tooltips and decimal places. For TxtMoneda3, the later assignment within
    ''' this method wins, so it ends with CANDECIMALESIMPORTE. TxtMoneda25 takes whatever value
    ''' candecimales holds now; DecimalMoneda updates it later.
    ''' </summary>
    Private Sub Texto()

        Label1.Text = "Sucursal"
        Label2.Text = "Proveedor"
        Label3.Text = "Tipo Comprobante"
        Label4.Text = "Moneda"
        Label5.Text = "Responsable"
        Label6.Text = "Numero"
        Label7.Text = "Fecha"
        Label20.Text = "Tipo de Gasto"
        Label28.Text = "Centro de Costo"
        Label14.Text = "Cotizacion1"
        Label15.Text = "Cotizacion2"
        Label19.Text = "Total Exentas"
        Label8.Text = "Total Gravadas"
        Label13.Text = "Descuento"
        Label12.Text = "Iva"
        Label18.Text = "Total Factura"
        Label24.Text = "Cuota"
        Label25.Text = "Importe"
        Label26.Text = "Vencimiento"
        Label27.Text = "Total"
        Label30.Text = "Nro.Factura Original"
        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"
        ' The caption shows the currency held in MONEDA1, but the group is hidden at the end of
        ' this method.
        GroupBox8.Text = "Saldo (" & MONEDA1 & ")"

        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda6.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda7.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda13.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda14.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda16.TxtMonedaDecimales = 0
        TxtMoneda25.TxtMonedaDecimales = candecimales

        ' Load runs this after AsignarEventos, so these two fields keep a fixed bold size of 9
        ' instead of the generic text size.
        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        TxtMoneda7.ForeColor = Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))

        TxtMoneda14.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        TxtMoneda14.ForeColor = Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))

        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdBuscar, "Busca registros")

        GroupBox8.Visible = False
        TextBox11.Visible = False

    End Sub

    ''' <summary>
    ''' Order matters here. AsignarEventos runs before Texto so Texto's bold fonts survive.
    ''' Configuraciones runs last so the saved window state and colors apply after the mode setup.
    ''' Tag is compared through late binding, so a Tag of Nothing counts as 0 and falls to the
    ''' default browse mode.
    ''' </summary>
    Private Sub DebitosProveedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        Texto()

        If Me.Tag = 1 Then

            ' Mode 1 is entering a new purchase: a partial reset, the edit button state, then
            ' Nuevo_compras.
            Me.limpiar_compras()
            DeshabilitarBotones()
            Nuevo_compras()
            ' TextBox9 is set back to 5 after Nuevo_compras, so it ends as 5 whatever that call
            ' left in it.
            TextBox9.Text = 5
            TextBox2.Focus()
        Else
            ' Mode 2 starts from the edit state and turns delete and navigation back on. New,
            ' modify, search, save and cancel stay off. The grid's styles and source are cleared
            ' before the filtered load rebinds it.
            If Me.Tag = 2 Then
                limpiar()
                DeshabilitarBotones()
                Me.cmdGrabar.Enabled = False
                Me.cmdCancelar.Enabled = False
                cmdEliminar.Enabled = True

                Me.cmdPrimero.Enabled = True
                Me.cmdAnterior.Enabled = True
                Me.cmdSiguiente.Enabled = True
                Me.cmdUltimo.Enabled = True
                Me.DgCuotas.TableStyles.Clear()
                Me.DgCuotas.DataSource = Nothing
                VerificarDatosComprasExternas()
            Else
                ' Any other Tag browses every record of the company with the normal browse
                ' buttons.
                HabilitarBotones()
                VerificarDatos()
            End If
        End If

        MoverLinea(Me, False)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Sets the decimal places from configuration. TxtMoneda1 and TxtMoneda2 follow the company's
    ''' default-decimals flag. The other amount fields follow the DECIMALES value of the currency
    ''' whose NUMMONEDA is the trimmed text of TextBox4.
    ''' </summary>
    Public Sub DecimalMoneda()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()

        If sentDebitosProveedores.DecimalPredeterminada(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If

        TxtMoneda3.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear()
        TxtMoneda14.DataBindings.Clear()
        TxtMoneda16.DataBindings.Clear()

        ' CInt throws if the lookup does not return a number.
        decimales = CInt(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox4.Text.Trim, EmpCodigo, True))
        ' Only zero versus non-zero matters. A currency with DECIMALES 0 shows whole amounts,
        ' while one with DECIMALES 2, or any other non-zero value, gets CANDECIMALESIMPORTE rather
        ' than that number.
        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda6.TxtMonedaDecimales = candecimales
        TxtMoneda7.TxtMonedaDecimales = candecimales
        TxtMoneda3.TxtMonedaDecimales = candecimales
        TxtMoneda8.TxtMonedaDecimales = candecimales
        TxtMoneda9.TxtMonedaDecimales = candecimales
        TxtMoneda13.TxtMonedaDecimales = candecimales
        TxtMoneda14.TxtMonedaDecimales = candecimales
        ' TxtMoneda16 always shows whole numbers, whatever the currency.
        TxtMoneda16.TxtMonedaDecimales = 0
        TxtMoneda25.TxtMonedaDecimales = candecimales

    End Sub

    ''' <summary>
    ''' Builds the date as two-digit day, two-digit month and four-digit year joined by literal
    ''' slashes. Because the slashes are concatenated rather than formatted, the separator does not
    ''' depend on the current culture.
    ''' </summary>
    Private Function funFecha() As String
        Dim fecha As String
        fecha = Format(Now, "dd")
        fecha = fecha & "/" & Format(Now, "MM")
        fecha = fecha & "/" & Format(Now, "yyyy")
        Return fecha
    End Function
End Class
End Namespace
