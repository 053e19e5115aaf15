' Manages the look and screen behaviour of the supplier-debit form. It paints a diagonal gradient
' background from two colour pickers, keeps the window state and gradient colours in ElriVo.xml,
' applies fonts and colours by control type, closes on Escape, switches the toolbar buttons
' between browsing and editing, and resets the entry fields. On Load, controls are styled and
' wired first, then fields are cleared, captions set, buttons put in browse state and saved
' settings read, and last the grid is filled if CargarDatos asks for it. Configuraciones reads the
' keys in the configuration/Usuario node list, and the Closing handler writes the same keys back.
Imports System.IO
Imports System.Xml

Namespace Stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Repaints with the new gradient and keeps the colour names that the Closing handler writes
    ''' back to ElriVo.xml. Color1 and Color2 are set only here, so they hold values only after a
    ''' picker has changed during this session.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background painting with a gradient over the whole client area, running
    ''' from TopLeftColor at the top left to BottomRightColor at the bottom right.
    ''' LinearGradientBrush throws on a zero-width or zero-height rectangle, as can happen when the
    ''' window is minimized. The empty Catch then skips painting for that pass instead of ending the
    ''' paint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim pincel As Brush
        Try
            pincel = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pincel, ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ resource, so it is released on every paint whether or not
            ' FillRectangle ran.
            If Not pincel Is Nothing Then
                pincel.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the whole ClientRectangle, so its geometry changes with the
    ''' size. A full repaint keeps the old gradient from surviving in areas the resize did not
    ''' invalidate.
    ''' </summary>
    Private Sub DebitosProveedores_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads the per-form settings under configuration/Usuario in ElriVo.xml beside the executing
    ''' assembly. Every add node there must carry key and value attributes. There is no handling
    ''' here, so a missing file or element ends Load with an exception. Keys that are not present
    ''' leave the designer values in place.
    ''' </summary>
    Sub Configuraciones()

        ' The settings file is found next to the assembly that contains this code, not in the
        ' current working directory.
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim AssemInfo As String = assem.Location
        Dim StartPath As String = AssemInfo
        StartPath = System.IO.Path.GetDirectoryName(AssemInfo)

        Dim fi1 As New FileInfo(StartPath & "\ElriVo.xml")
        Dim xmldoc As New XmlDocument

        xmldoc.Load(fi1.FullName)
        ' The chained indexers return the first configuration element and its first Usuario child,
        ' and the loop walks Usuario's children. Nodes not named add are skipped. If a key appears
        ' more than once, the last matching node wins because the loop does not stop early.
        For Each xn As XmlNode In xmldoc("configuration")("Usuario")
            If xn.Name = "add" Then
                If xn.Attributes.GetNamedItem("key").Value = "DebitosProveedores" Then
                    ' Only the exact value "1" maximizes. Any other value, including "0", restores
                    ' the normal window state.
                    If xn.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xn.Attributes.GetNamedItem("key").Value = "DebitosProveedoresColor1" Then
                    ' The stored value is a colour name, matching the Color.Name text that
                    ' ColorChanged keeps for the Closing handler to write back.
                    Me.TopLeftColor.Color = Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If xn.Attributes.GetNamedItem("key").Value = "DebitosProveedoresColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString())
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Saves the current window state and colours into the same ElriVo.xml entries that
    ''' Configuraciones reads. Only add nodes that already exist are updated, so a key missing from
    ''' the file is not created. Maximized is written as "1" and every other state, including
    ''' minimized, as "0". Like Configuraciones, it assumes the file and the configuration/Usuario
    ''' element exist.
    ''' </summary>
    Private Sub DebitosProveedores_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim AssemInfo As String = assem.Location
        Dim StartPath As String = AssemInfo
        StartPath = System.IO.Path.GetDirectoryName(AssemInfo)

        Dim fi1 As New FileInfo(StartPath & "\ElriVo.xml")
        Dim xmldoc As New XmlDocument
        xmldoc.Load(fi1.FullName)
        For Each xn As XmlNode In xmldoc("configuration")("Usuario")
            If xn.Name = "add" Then
                If (xn.Attributes.GetNamedItem("key").Value = "DebitosProveedores") Then
                    If WindowState = FormWindowState.Maximized Then
                        xn.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xn.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (xn.Attributes.GetNamedItem("key").Value = "DebitosProveedoresColor1") Then
                    xn.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (xn.Attributes.GetNamedItem("key").Value = "DebitosProveedoresColor2") Then
                    xn.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole document, so entries belonging to other forms are written back
        ' unchanged.
        xmldoc.Save(fi1.FullName)
    End Sub

    ''' <summary>
    ''' Styles and wires only the direct children of elControl, not their descendants, which is why
    ''' Load calls it once for the form and once for each container. Types are matched by exact
    ''' runtime type name, so a control whose class has any other name receives only the Escape
    ''' handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim TamanoFuente1, TamanoFuente2, TamanoFuente3, TamanoFuente4 As Single

        ' Each configured size gets a quarter point added. For example, a TAMANO1 of 8 gives an
        ' 8.25-point font. The Double result is narrowed to Single on assignment.
        TamanoFuente1 = CDbl(TAMANO1) + 0.25
        TamanoFuente2 = CDbl(TAMANO2) + 0.25
        TamanoFuente3 = CDbl(TAMANO3) + 0.25
        TamanoFuente4 = CDbl(TAMANO4) + 0.25

        For Each c As Control In elControl.Controls

            ' KeyPress goes to the focused control, so every child gets this handler for Escape to
            ' close the form from any field. Calling this routine twice for the same container
            ' would attach the handler twice.
            AddHandler c.KeyPress, AddressOf Me.Salir

            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Or c.GetType.Name = "TxtMoneda" Then
                c.Font = New Font("Microsoft Sans Serif", TamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The three sentFuncion calls supply the red, green and blue arguments of
                ' Color.FromArgb from the same CONCOLOR1 value. The branches below do the same
                ' with CONCOLOR2, CONCOLOR4 and CONCOLOR3.
                c.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If

            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Or c.GetType.Name = "Panel" Then
                c.Font = New Font("Microsoft Sans Serif", TamanoFuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            ' Check boxes share the input-field font size TamanoFuente1 but take their own colour,
            ' CONCOLOR4.
            If c.GetType.Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", TamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", TamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next c

    End Sub

    ''' <summary>
    ''' Asc gives the character code of the pressed key. The Escape character's code, 27, equals the
    ''' value of Keys.Escape. Closing the form here also runs the Closing handler, which saves the
    ''' settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        Select Case key
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Browse state: record actions and navigation are on, and Grabar and Cancelar are off.
    ''' DeshabilitarBotones sets the exact opposite for editing, so a button added to one list needs
    ''' its opposite setting in the other.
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
    End Sub

    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdModificar.Enabled = False
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Loads the grid only once per request. CargarDatos is cleared afterwards, so later calls do
    ''' nothing until something sets it again. dsRecorrer must already refer to a DataSet, because
    ''' Clear is called on it before the variable is replaced with the set returned for EmpCodigo.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentDebitosProveedores.DsRecorrerCodigo(EmpCodigo)
            Me.DgCuotas.DataSource = dsRecorrer
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub


    ''' <summary>
    ''' Puts the entry fields into their empty, new-record state. mIVA is replaced with a fresh
    ''' table, dates are set to today's short date, amount boxes are emptied or zeroed, and data
    ''' bindings on the amount fields and TextBox13 are dropped so they no longer follow any record.
    ''' Focus ends on cmdNuevo.
    ''' </summary>
    Sub limpiar()
        Me.FlatCheckBox1.Checked = False
        mIVA = New DataTable()
        mIVA.Rows.Clear()
        Me.TextBox8.Text = 0
        Me.TextBox9.Text = 5
        Me.TextBox17.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.Fecha1.Text = Today.ToShortDateString
        Me.Fecha2.Text = Today.ToShortDateString
        Me.TextBox25.Text = ""
        Me.TextBox1.Text = ""
        Me.TextBox12.Text = ""
        Me.Label9.Text = ""
        Me.Label10.Text = ""
        Me.Label11.Text = ""
        Me.Label16.Text = ""
        Me.Label17.Text = ""
        Me.Label29.Text = ""
        Me.Label21.Text = ""
        Me.Label32.Text = ""
        Me.Label34.Text = ""
        Me.TxtMoneda4.Visible = False
        Me.TxtMoneda5.Visible = False
        Me.TextBox10.Visible = False
        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda7.Text = ""
        Me.TxtMoneda8.Text = ""
        Me.TxtMoneda9.Text = ""
        Me.TxtMoneda13.Text = ""
        Me.TxtMoneda14.Text = ""
        ' Assigning the integer 0 to Text converts it to "0" through implicit conversion, so these
        ' boxes show zero rather than staying empty.
        Me.TxtMoneda29.Text = 0
        Me.TxtConta1.Reset = True
        Me.TxtConta1.Tag = 0
        Me.TxtConta2.Reset = True
        Me.TxtConta2.Tag = 0
        Me.TextBox8.Visible = True
        Me.TextBox9.Visible = False
        Me.TxtMoneda16.Text = ""
        Me.TxtMoneda4.Text = 0
        Me.TxtMoneda5.Text = 0
        Me.TxtMoneda25.Text = 0
        Me.NumericUpDown1.Value = 1
        Me.TextBox22.Text = ""
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda7.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()
        Me.TxtMoneda13.DataBindings.Clear()
        Me.TxtMoneda14.DataBindings.Clear()
        Me.TxtMoneda4.DataBindings.Clear()
        Me.TxtMoneda5.DataBindings.Clear()
        Me.TextBox11.Text = ""
        Me.TextBox13.Text = ""
        Me.TextBox13.DataBindings.Clear()
        Me.TxtMoneda16.DataBindings.Clear()
        Me.RadioButton1.Checked = False
        Me.RadioButton2.Checked = True
        Me.TextBox8.Visible = False
        Me.CargarFormaPago = 3
        Me.cmdNuevo.Focus()
        Me.TextBox13.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets captions, default decimal places, tooltips and emphasised fonts. The decimal counts
    ''' here are only starting values, because DecimalMoneda overrides them for the selected
    ''' currency.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Sucursal"
        Label2.Text = "Proveedor"
        Label3.Text = "Tipo Comprobante"
        Label4.Text = "Moneda"
        Label5.Text = "Responsable"
        Label6.Text = "Número"
        Label7.Text = "Fecha"
        Label20.Text = "Tipo de Gasto"
        Label28.Text = "Centro de Costo"
        Label14.Text = "Cotización"

        Label19.Text = "Total Exentas"
        Label8.Text = "Total Gravadas"
        Label13.Text = "Descuento"
        Label12.Text = "Iva"
        Label18.Text = "Total Factura"

        Label24.Text = "Cuota"
        Label25.Text = "Importe"
        Label26.Text = "Vencimiento"
        Label27.Text = "Total"

        Label31.Text = "Debe"
        Label33.Text = "Haber"

        Me.RadioButton1.Text = "Contado"
        Me.RadioButton2.Text = "Crédito"
        Me.Label30.Text = "Nro.Orden de Pago"

        Me.FlatCheckBox1.Text = "Decimales"

        GroupBox8.Text = "Saldo (" & MONEDA1 & ")"


        Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        Me.TxtMoneda6.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda7.TxtMonedaDecimales = CANDECIMALESIMPORTE
        ' TxtMoneda3 is assigned twice in this routine, and this later CANDECIMALESIMPORTE value
        ' is the one that stands.
        Me.TxtMoneda3.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda13.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda14.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.TxtMoneda16.TxtMonedaDecimales = 0
        Me.TxtMoneda25.TxtMonedaDecimales = candecimales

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

        ' Load runs this routine after AsignarEventos, so these bold 12-point fonts replace the
        ' per-type fonts on these particular labels and totals.
        Me.Label6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TextBox6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TextBox6.ForeColor = Color.IndianRed
        Me.Label8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TxtMoneda6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Label12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TxtMoneda8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Me.Label19.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TxtMoneda9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Me.GroupBox8.Visible = False
        Me.TextBox11.Visible = False

    End Sub

    ''' <summary>
    ''' The call order matters here. Styling comes before Texto so its bold fonts win.
    ''' Configuraciones comes after limpiar and Texto so saved colours and window state override the
    ''' designer values. VerificarDatos runs last, once the buttons and fields are ready.
    ''' </summary>
    Private Sub DebitosProveedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(Me.GroupBox1)

        AsignarEventos(Me.GroupBox2)
        AsignarEventos(Me.GroupBox4)
        AsignarEventos(Me.Panel1)

        limpiar()
        Texto()
        HabilitarBotones()
        MoverLinea(Me, False)

        Configuraciones()

        VerificarDatos()

    End Sub

    ''' <summary>
    ''' Sets decimal places on the amount fields for the current company and currency. The bindings
    ''' on these fields are dropped first, so they show no record data until they are bound again.
    ''' </summary>
    Sub DecimalMoneda()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        ' When DecimalPredeterminada returns True, TxtMoneda1 and TxtMoneda2 use
        ' CANDECIMALESIMPORTE. Otherwise they show whole numbers.
        If sentDebitosProveedores.DecimalPredeterminada(EmpCodigo) = True Then
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = 0
            Me.TxtMoneda2.TxtMonedaDecimales = 0
        End If

        Me.TxtMoneda3.DataBindings.Clear()

        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda7.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda13.DataBindings.Clear()
        Me.TxtMoneda14.DataBindings.Clear()

        Me.TxtMoneda16.DataBindings.Clear()

        ' Only zero or non-zero matters for the returned value, which is looked up for the
        ' currency code in TextBox4. For example, a return of 2 sets candecimales to
        ' CANDECIMALESIMPORTE, not to 2, and ticks FlatCheckBox1. A return of 0 gives no decimals
        ' and unticks it.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox4.Text.Trim(), EmpCodigo)
        If decimales = 0 Then
            candecimales = 0
            Me.FlatCheckBox1.Checked = False
        Else
            candecimales = Principal.CANDECIMALESIMPORTE
            Me.FlatCheckBox1.Checked = True
        End If

        Me.TxtMoneda6.TxtMonedaDecimales = candecimales
        Me.TxtMoneda7.TxtMonedaDecimales = candecimales
        Me.TxtMoneda3.TxtMonedaDecimales = candecimales
        Me.TxtMoneda8.TxtMonedaDecimales = candecimales
        Me.TxtMoneda9.TxtMonedaDecimales = candecimales
        Me.TxtMoneda13.TxtMonedaDecimales = candecimales
        Me.TxtMoneda14.TxtMonedaDecimales = candecimales
        ' TxtMoneda16 stays at zero decimals whatever the currency, as it does in Texto.
        Me.TxtMoneda16.TxtMonedaDecimales = 0
        Me.TxtMoneda25.TxtMonedaDecimales = candecimales
    End Sub

    ''' <summary>
    ''' Builds the current date as a two-digit day, a two-digit month and a four-digit year, joined
    ''' by slashes. Unlike the ToShortDateString used in limpiar, this layout does not depend on the
    ''' culture's date pattern.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")
    End Function


End Class
End Namespace
