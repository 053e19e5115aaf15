' Runs the setup, reset and state switching of a retail cash-sale form. The background is a
' diagonal gradient whose two colours are read from ElriVo.xml beside the executable; when a
' colour picker changes, Color1 and Color2 hold the new value, and _Closing writes both back to
' the same file. On load, Texto sets captions, decimal places, fonts and key handlers before Nuevo
' runs. The Limpiar methods empty fields, grids, tables and data bindings between documents. The
' Habilitar and Deshabilitar pairs switch buttons and input fields between browsing and editing,
' and that switch decides what Escape and Alt+P do.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Data
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Configuration
Imports System.Reflection
Imports System.Xml

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

#Region "Metodos"

#Region "Evento Control Etiqueta"
#Region "Colores"
    ''' <summary>
    ''' Handles both pickers. Refresh repaints at once through OnPaintBackground with the new
    ''' colours. Color1 and Color2 are kept for _Closing, which writes them back whatever they hold,
    ''' so if neither picker changed they keep the value they had before.
    ''' </summary>
    Private Sub ColorChanged(sender As Object, e As System.EventArgs) _
               Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives the known name for named colours and hex ARGB text for others.
        ' Configuraciones reads the value back with AColor, which takes both.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background fill, since the base method is not called. ForwardDiagonal
    ''' runs the gradient from TopLeftColor at the upper left to BottomRightColor at the lower
    ''' right. Any exception is swallowed, so a failed paint, such as an empty client rectangle when
    ''' the form is minimised, leaves the background unpainted and nothing else happens.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Linea As Brush = Nothing
        Try
            Linea = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Linea, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' Disposes the brush on both the success and the failure path. Linea stays Nothing if
            ' the constructor threw, hence the check.
            If Linea IsNot Nothing Then Linea.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is built from ClientRectangle, so each size change needs a full repaint. Errors
    ''' from MakeDataStyle are ignored so that a resize never stops before the Refresh below.
    ''' </summary>
    Private Sub _Resize(sender As Object, e As System.EventArgs) Handles Me.Resize

        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml beside the executable. Each add element under configuration/Usuario must
    ''' carry key and value attributes; without them GetNamedItem returns Nothing and .Value throws.
    ''' A missing file or node also throws here.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assembly As Assembly = assembly.GetExecutingAssembly()
        Dim assemblyPath As String = assembly.Location
        Dim path As String = assemblyPath
        path = System.IO.Path.GetDirectoryName(assemblyPath)
        Dim file As New FileInfo(path + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(file.FullName)
        Dim data As XmlNode
        ' Indexing an XmlNode by name returns its first child element with that name. The Name
        ' test below skips comment and text nodes, whose names start with "#".
        For Each data In doc("configuration")("Usuario")
            If data.Name = "add" Then
                ' The two keys are tested separately on every add element, so if a key appears
                ' twice, the later element's colour wins.
                If data.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(data.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If data.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(data.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
#End Region
    ''' <summary>
    ''' Texto runs first, so the captions, decimal settings, new tables and key handlers already
    ''' exist when Nuevo runs. Control box and help button are switched on only for UsuNivel below
    ''' 3; for higher levels they keep whatever the designer set.
    ''' </summary>
    Private Sub _Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
        If UsuNivel < 3 Then
            ControlBox = True
            HelpButton = True
        End If
    End Sub
    ''' <summary>
    ''' Reads the same file and path as Configuraciones. Only the value attributes of existing
    ''' VentasColor1 and VentasColor2 entries change, and a missing key is not added. Nothing here
    ''' is caught, so a missing, malformed or read-only file raises an exception while the form
    ''' closes.
    ''' </summary>
    Private Sub _Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assembly As Assembly = assembly.GetExecutingAssembly()
        Dim assemblyPath As String = assembly.Location
        Dim path As String = assemblyPath
        path = System.IO.Path.GetDirectoryName(assemblyPath)
        Dim file As New FileInfo(path + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(file.FullName)
        Dim data As XmlNode
        For Each data In doc("configuration")("Usuario")
            If data.Name = "add" Then
                If data.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    data.Attributes.GetNamedItem("value").Value = Color1
                End If
                If data.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    data.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves the whole document back over the original file, so the other settings in it are
        ' rewritten together with the two colours.
        doc.Save(file.FullName)

    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Escape (character code 27) closes one layer per
    ''' press, in priority order: an open Panel1, Panel3 or Panel4 first, then an edit in progress
    ''' (cmdCancelar enabled), and only then the form itself.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            If Panel1.Visible = True Then
                ' The cancel handlers are called with Nothing for sender and e, so they must not
                ' read either argument.
                btCancelar_Click(Nothing, Nothing)
            ElseIf Panel3.Visible = True Then
                cmdCancelarEnvase_Click(Nothing, Nothing)
            ElseIf Panel4.Visible = True Then
                cmdCancelarPresupuestoVenta_Click(Nothing, Nothing)
            ElseIf cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyDown in Texto. Alt+P loads a presupuesto only while Panel2 is
    ''' enabled, and HabilitarPaneles and DeshabilitarPaneles toggle that. The key arguments are
    ''' passed on to the click handler.
    ''' </summary>
    Private Sub Opciones(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Alt = True And e.KeyCode = Keys.P Then
            If Panel2.Enabled = True Then
                CargarPresupuestoVenta_Click(sender, e)
            End If
        End If
    End Sub
#End Region

#Region "Nuevo"
    ''' <summary>
    ''' Returns the form to a blank document. Text is emptied, but data bindings stay in place;
    ''' LimpiarDatabinds and LimpiarDatabindsMoneda remove those separately.
    ''' </summary>
    Public Sub limpiar()
        limpiarDetalle()
        actualizaDetalle = True
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        Fecha1.Refresh()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox20.Text = ""
        Label55.Text = ""
        Label57.Text = ""
        CIUsa_chk = False


        ' Each grid loses its table styles before its DataSource is detached, so no old column
        ' layout is left for the next source.
        dgDetalle.TableStyles.Clear()

        dgDetalle.DataSource = Nothing
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing
        ' Rows.Clear removes the data but keeps each table's columns, so the tables can be filled
        ' again without being rebuilt.
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        dtPresupuestoVenta.Rows.Clear()
        dtEnvase.Rows.Clear()
        dtTDJRegalo.Rows.Clear()
        dtTicket.Rows.Clear()
        CIUsa_chk = False

        dtFormaPago.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtRetencion.Rows.Clear()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda16.Text = ""
        ' Some amount fields are reset through TextoSQL(0) rather than an empty Text; these are
        ' the fields that must show a numeric zero on a new document.
        TxtMoneda17.TextoSQL(0)
        TxtMoneda18.Text = ""
        TxtMoneda19.TextoSQL(0)
        TxtMoneda20.TextoSQL(0)
        TxtMoneda21.TextoSQL(0)
        TxtMoneda22.TextoSQL(0)
        TxtMoneda23.TextoSQL(0)
        TxtMoneda25.TextoSQL(0)
        TxtMoneda27.TextoSQL(0)
        TxtMoneda31.Text = ""
        TxtMoneda32.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda34.Text = ""
        TxtMoneda36.TextoSQL(0)
        TxtMoneda37.TextoSQL(0)
        TxtMoneda38.TextoSQL(0)
        TxtMoneda39.TextoSQL(0)
        NumericUpDown1.Value = 0
        TextBox22.Text = ""
        TextBox25.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Label63.Text = ""
        Label42.Text = ""
        Label51.Text = ""
        GroupBox4.Enabled = False

        ' Crédito becomes the default payment type on every reset.
        RadioButton2.Checked = True
        CheckBox1.Checked = False

        Me.cmdGrabar.Text = ""
        TextBox6.Enabled = True
        Panel1.Visible = False
        Panel4.Visible = False

        cotizacion1.TextoSQL(0)
        cotizacion2.TextoSQL(0)

        ' CargarFormaPago and the EstadoDetalle fields are shared form state, reset here to the
        ' values a new document starts with.
        CargarFormaPago = 3
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0

        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        EstadoDetalle9 = 0

        Label45.Text = ""
        Label51.Text = ""

        CodTicket = 0

        ' The default date comes from the database server, not the local clock. CONVERT style 103
        ' returns dd/mm/yyyy text, and CDate then CStr turn it into a date rendered in the
        ' machine's date format.
        Fecha1.Text = CStr(CDate(Principal.funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", Principal.EmpCodigo)))

        TextBox2.ReadOnly = False

        vueltaregalo = 0

    End Sub

    ''' <summary>
    ''' Clears only the three payment-entry fields and leaves any cuotas already entered.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub
    ''' <summary>
    ''' Same three fields as LimpiaFormaPago, plus the cuota rows in detCobranza and the DgCuotas
    ''' grid.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
        detCobranza.Rows.Clear()
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing


    End Sub

    ''' <summary>
    ''' Resets the presupuesto search boxes and the grid together with its table, the same way
    ''' limpiar resets them.
    ''' </summary>
    Private Sub LimpiarPresupuestoVenta()
        TextBox8.Text = ""
        TextBox5.Text = ""
        dtPresupuestoVenta.Rows.Clear()
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' TextBox13 and TextBox19 have their Tag reset to 0 together with their Text, so the stored
    ''' value and the shown text stay consistent.
    ''' </summary>
    Private Sub LimpiarEnvase()
        TextBox13.Text = ""
        TextBox13.Tag = 0
        TextBox19.Text = ""
        TextBox19.Tag = 0
        TxtMoneda26.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda30.Text = ""
        Label21.Text = ""
        Label39.Text = ""
        dtEnvase.Rows.Clear()
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' A control cannot hold two bindings to the same property, so these must be removed before the
    ''' amount fields are bound to a new source. It covers TxtMoneda1 to 23, 25, 27, 31 and 32.
    ''' </summary>
    Public Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear()
        TxtMoneda14.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda16.DataBindings.Clear()
        TxtMoneda17.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear()
        TxtMoneda23.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda27.DataBindings.Clear()
        TxtMoneda31.DataBindings.Clear()
        TxtMoneda32.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' The non-amount counterpart of LimpiarDatabindsMoneda. Both are needed before binding the
    ''' header controls to another record.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TextBox20.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        CheckBox2.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
        Label45.DataBindings.Clear()
        Label51.DataBindings.Clear()
        Label55.DataBindings.Clear()
    End Sub

#End Region

    ''' <summary>
    ''' Runs once, from _Load. A second call would attach Salir and Opciones again, so each key
    ''' would be handled twice.
    ''' </summary>
    Private Sub Texto()

        ' The two tables are created new on each call, replacing any earlier instances.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label32.Text = "Sucursal*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha*"
        Label1.Text = "Cliente*"
        Label28.Text = "Vendedor*"
        Label34.Text = "Envíar a"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotización"
        Label30.Text = "% Descuento"

        Label8.Text = "Producto*"
        Label41.Text = "Cantidad Bruta"
        Label10.Text = "Cantidad neta"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "Total Exenta/Gravada"
        Label15.Text = "Sub Total"
        Label17.Text = "Total Iva"
        Label16.Text = "Total Descuento"
        Label18.Text = "Total Factura"
        Label35.Text = "Total Cobrado"
        Label7.Text = "Vuelto"
        Label44.Text = "Peso Bruto Total"
        Label24.Text = "Cuota"
        Label25.Text = "Importe"
        Label26.Text = "Vencimiento"
        Label27.Text = "Total"
        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"
        ' Quantity-type fields use CANDECIMALESCANTIDAD decimal places, while TxtMoneda16 and
        ' TxtMoneda28 are set to 0 and so take whole numbers only.
        TxtMoneda33.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda16.TxtMonedaDecimales = 0
        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda28.TxtMonedaDecimales = 0
        TxtMoneda29.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda30.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda34.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda35.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        ' These fields are hidden but still cleared in limpiar, so they can carry values the user
        ' never sees.
        TextBox1.Visible = False
        TextBox11.Visible = False
        TextBox12.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False
        TxtMoneda31.Visible = False
        TxtMoneda32.Visible = False
        TxtMoneda35.Visible = False
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        CheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        CheckBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label63.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label42.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        GroupBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label15.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label16.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label17.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label35.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label27.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label44.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Dim fs As FontStyle
        fs = New FontStyle()
        fs = FontStyle.Bold Or FontStyle.Underline
        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda14.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda25.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda27.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda34.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        cmdImprimir.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label45.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label45.ForeColor = Color.IndianRed
        Label50.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Label50.ForeColor = Color.Blue
        Label51.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        Label51.ForeColor = Color.Blue
        ' Label55 is given the point unit and character set 0 explicitly, unlike the other fonts
        ' here.
        Label55.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold, GraphicsUnit.Point, 0)
        Label55.ForeColor = Color.DarkRed
        cmdCobro.Font = New Font("Microsoft Sans Serif", 18, FontStyle.Bold)
        ' Handlers are attached in code here rather than through Handles clauses.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones

    End Sub
#Region "Habilitar / Deshabilitar"
    ''' <summary>
    ''' Browsing state: navigation, search, printing and delete are on, and save and cancel are off.
    ''' Because cmdCancelar is off, Escape in Salir closes the form instead of cancelling.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdImprimir.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        ' Only this method changes btn_ReenvioVenta, so DeshabilitarBotones leaves it in whatever
        ' state it already had.
        btn_ReenvioVenta.Enabled = True
        cmdImportacion.Enabled = False
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub

    ''' <summary>
    ''' Editing state, the exact opposite of HabilitarBotones for every control the two share.
    ''' Enabling cmdCancelar makes Escape call Cancelar.
    ''' </summary>
    Public Sub DeshabilitarBotones()

        cmdNuevo.Enabled = False
        cmdImprimir.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdImportacion.Enabled = True
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Locks the header and detail inputs. Disabling Panel2 also makes Opciones ignore Alt+P.
    ''' </summary>
    Private Sub DeshabilitarPaneles()

        TextBox17.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        TextBox6.Enabled = False
        Fecha1.Enabled = False
        TxtMoneda17.Enabled = False
        TextBox2.Enabled = False
        TextBox7.Enabled = False
        TextBox18.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TxtMoneda1.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda5.Enabled = False
        TxtMoneda6.Enabled = False
        Panel2.Enabled = False
        dgDetalle.Enabled = False


    End Sub

    ''' <summary>
    ''' Unlocks the same controls DeshabilitarPaneles locks, so any control added to one method must
    ''' also be added to the other.
    ''' </summary>
    Private Sub HabilitarPaneles()

        TextBox17.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox6.Enabled = True
        Fecha1.Enabled = True
        TxtMoneda17.Enabled = True
        TextBox2.Enabled = True
        TextBox7.Enabled = True
        TextBox18.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda1.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda5.Enabled = True
        TxtMoneda6.Enabled = True
        Panel2.Enabled = True
        dgDetalle.Enabled = True
    End Sub

#End Region
#End Region

End Class
End Namespace
