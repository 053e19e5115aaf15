' Runs a Windows Forms screen for product transfers between an origin and a destination. On load
' it sets up labels, fonts and decimals, then starts a blank new transfer. Two colour pickers
' drive a diagonal gradient background, and their colour names are written back to ElriVo.xml when
' the form closes. Shared clearing routines reset the header, the detail line and the container
' section. Two button-state routines switch the form between browsing and editing, and the Escape
' key depends on which of those states is active. A helper checks a receipt's stamp number against
' its validity dates.
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

#Region "COLOREADO FORM"
    ''' <summary>
    ''' Stores the picked colours' names in Color1 and Color2, which _Closing later writes to the
    ''' XML file. Color.Name gives a known colour's name, or a hex ARGB string for a custom colour.
    ''' Refresh repaints the gradient with the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Paints the whole client area with a top-left to bottom-right gradient instead of a solid
    ''' background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            ' The brush constructor throws when the client area has zero width or height, for
            ' example while minimized. The empty Catch then skips painting for that pass.
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' br stays Nothing if the constructor threw, so the check keeps Finally from failing
            ' on a brush that was never created.
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid styles for the new size and ignores any error from MakeDataStyle. Refresh
    ''' is needed because the gradient has to be repainted across the whole resized area.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Reads ElriVo.xml, which sits next to the executing assembly, and loads this form's colours
    ''' from the Usuario section. Load throws if the file is missing.
    ''' </summary>
    Private Sub Configuraciones()

        Dim conXML As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim dirArchivo As String = _
            conXML.Location
        Dim dirRaizConfig As String = dirArchivo
        dirRaizConfig = Path.GetDirectoryName(dirArchivo)
        Dim direccionCompleta As IO.FileInfo = New IO.FileInfo(dirRaizConfig & "\ElriVo.xml")
        Dim miDomDoc As XmlDocument = New XmlDocument
        miDomDoc.Load(direccionCompleta.FullName)

        ' Only existing add entries whose key is the form's Name followed by Color1 or Color2 are
        ' applied. Other entries are ignored, and if neither key is present the pickers keep their
        ' designer colours.
        For Each nodo As XmlNode In miDomDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' GetNamedItem returns Nothing for a missing attribute, so an add node without a
                ' key attribute raises a NullReferenceException here.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())

                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Texto must run before Nuevo because it creates the DataTables and hooks the Escape handler.
    ''' Nuevo then calls Limpiar, which overrides some settings made in Texto. For example,
    ''' TxtMoneda3 decimals go from 0 to 2.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
        intentoReenvios = 0

    End Sub


    ''' <summary>
    ''' Saves the current gradient colours back to ElriVo.xml, using the same lookup as
    ''' Configuraciones. The file is reopened here rather than kept open from load, so a missing
    ''' file throws at close time.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim conXML As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim dirArchivo As String = _
        conXML.Location
        Dim dirRaizConfig As String = dirArchivo
        dirRaizConfig = Path.GetDirectoryName(dirArchivo)
        Dim direccionCompleta As IO.FileInfo = New IO.FileInfo(dirRaizConfig & "\ElriVo.xml")

        Dim miDomDoc As XmlDocument = New XmlDocument
        miDomDoc.Load(direccionCompleta.FullName)


        ' Only values of keys that already exist are updated; no new add node is created. If the
        ' file lacks the form's Color1 or Color2 key, that colour is not saved.
        For Each nodo As XmlNode In miDomDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        ' Save rewrites the whole document, so every other setting in the file is written back as
        ' it was read.
        miDomDoc.Save(direccionCompleta.FullName)


    End Sub
#End Region

#Region "FUNCIONES"
    ''' <summary>
    ''' Escape handler for the whole form, attached in Texto. KeyPress events from child controls
    ''' reach it only when the form's KeyPreview is on.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the Escape character. Escape is handled in priority order: an open container panel
        ' is cancelled first, then an edit in progress is cancelled, and only in browse mode does
        ' it close the form.
        If KeyAscii = 27 Then
            If Panel3.Visible = True Then
                cmdCancelarEnvase_Click(Nothing, Nothing)
                Exit Sub
            End If
            ' cmdCancelar is enabled only by DeshabilitarBotones, so its state tells whether the
            ' form is in editing mode.
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets every header, seal and detail field, empties both grids and their styles, and clears
    ''' the state counters and production flags. Nuevo calls it before a new entry starts.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = "" 'CODTRANSFERENCIAS 
        TextBox2.Text = "" ' ORIGEN
        TextBox3.Text = "" 'DESTINO
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox5.Text = "" 'TIMBRADO
        TextBox6.Text = "" 'PRODUCTO
        TextBox7.Text = "" 'LOTE
        TextBox20.Text = "" 'LOTE
        TextBox8.Text = "" 'CONCOSTO
        TextBox8.ReadOnly = True
        TextBox11.Text = "" 'ARRIBA1
        TextBox12.Text = "" 'ARRIBA2
        TextBox14.Text = "" 'ARRIBA3
        TextBox15.Text = "" 'ARRIBA4
        TextBox16.Text = "" 'ARRIBA5
        TextBox17.Text = "" 'ARRIBA6
        TextBox18.Text = "" 'ARRIBA7
        TextBox24.Text = "" 'LATERAL1
        TextBox23.Text = "" 'LATERAL2
        TextBox22.Text = "" 'LATERAL3
        TextBox21.Text = "" 'LATERAL4
        TextBox28.Text = "" 'LATERAL5
        TextBox27.Text = "" 'LATERAL6
        TextBox26.Text = "" 'LATERAL7
        TextBox25.Text = "" 'LATERAL8
        TextBox32.Text = "" 'AUXILIAR1
        TextBox31.Text = "" 'AUXILIAR2
        TextBox30.Text = "" 'AUXILIAR3
        TextBox29.Text = "" 'AUXILIAR4
        ' Seal boxes from ARRIBA3 through AUXILIAR4 are made editable again. TextBox12 is instead
        ' disabled in Texto, and TextBox8 goes back to read-only.
        TextBox14.ReadOnly = False
        TextBox15.ReadOnly = False
        TextBox16.ReadOnly = False
        TextBox17.ReadOnly = False
        TextBox18.ReadOnly = False
        TextBox24.ReadOnly = False
        TextBox23.ReadOnly = False
        TextBox22.ReadOnly = False
        TextBox21.ReadOnly = False
        TextBox28.ReadOnly = False
        TextBox27.ReadOnly = False
        TextBox26.ReadOnly = False
        TextBox25.ReadOnly = False
        TextBox32.ReadOnly = False
        TextBox31.ReadOnly = False
        TextBox30.ReadOnly = False
        TextBox29.ReadOnly = False
        TextBox9.Text = "" 'CODORIGEN
        TextBox9.Enabled = True
        Label23.Text = "" 'DESCODORIGEN
        ' The Tag values of "0" mark that no origin or destination has been selected yet; the code
        ' stores them as strings.
        TextBox9.Tag = "0"
        TextBox10.Text = "" 'CODDESTINO
        Label25.Text = "" 'DESCODDESTINO
        TextBox10.Tag = "0"
        detTransferencias.Rows.Clear()
        dtEnvase.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing
        datosBalanza = Nothing
        TxtMoneda1.Text = "" 'CODMOTIVOTRANSF
        TxtMoneda2.Text = "" 'CODCHOFER
        TxtMoneda3.Text = "" 'HORASALIDA
        TxtMoneda4.Text = "" 'HORALLEGADA
        TxtMoneda5.Text = "" 'CODVEHICULO
        TxtMoneda6.Text = "" 'CODCOMPROBANTE
        TxtMoneda8.Text = "" 'CODMONEDA
        TxtMoneda15.Text = "" 'COTIZACION
        TxtMoneda18.Text = "" 'NUMERO
        TxtMoneda33.Text = "" 'CANTIDAD
        TxtMoneda34.Text = "" 'COSTO
        TxtMoneda3.TxtMonedaDecimales = 2
        Label2.Text = "" 'DESCODMOTIVOTRANSF
        Label3.Text = "" 'DESCODCHOFER
        Label5.Text = "" 'DESCODVEHICULO
        Label9.Text = "" 'DESCODOCMPROBANTE
        Label42.Text = "" 'DESMONEDA
        Label16.Text = ""
        Label88.Text = "" 'USUARIO
        Label89.Text = "" 'NUMERO COMBROBANTE
        ' CDate throws if the text returned by funcion.Descripcion_Tabla is not a valid date. When
        ' Limpiar is called from Nuevo, this value is replaced right away by the local date.
        Fecha1.Text = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
        Me.cmdGrabar.Text = ""
        ' Estado, EstadoDetalle, EstadoDetalle9 and CodTicketBal are set to 0 together so no mode
        ' or ticket from the previous transfer carries over.
        Estado = 0
        EstadoDetalle = 0
        EstadoDetalle9 = 0
        CodTicketBal = 0
        ' limpiamos los flags
        FlatCheckBox1.Checked = False
        iniciarProduccion = False
        actualizarProduccion = False
        actualizarProduccionBalanceado = False
        actualizarProduccionDevolucion = False
        actualizarProduccionProducto = False
        usarDestino = False

    End Sub
    ''' <summary>
    ''' Clears only the container entry boxes and the container grid, leaving the transfer header
    ''' and product detail alone. It sets Tags to the integer 0, unlike the string Tags used in
    ''' Limpiar.
    ''' </summary>
    Private Sub LimpiarEnvase()
        TextBox13.Text = "" 'CODENVASESALIDA
        TextBox13.Tag = 0
        TextBox19.Text = "" 'CODENVASEENTRADA
        TextBox19.Tag = 0
        TxtMoneda26.Text = "" 'CANTENVASESALIDA
        TxtMoneda28.Text = "" 'CANTPACKENVASESALAI
        TxtMoneda29.Text = "" 'CANTENVASEENTRADA
        TxtMoneda30.Text = "" 'CANTPACKENVASEENTRA
        TxtMoneda7.Text = "" 'TIMBRADO
        Label21.Text = "" 'DESCODENVASESALIDA
        Label39.Text = "" 'DESCODENVASEENTRADA
        dtEnvase.Rows.Clear()
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing


    End Sub
    ''' <summary>
    ''' Removes data bindings from the header, seal and description controls so they can be bound
    ''' again. Adding a second binding to the same property of a control throws an
    ''' ArgumentException. Detail entry boxes such as TxtMoneda33 and TxtMoneda34 are not cleared
    ''' here.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()

        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox20.DataBindings.Clear()


        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        ' The refresh makes the date control redraw after its binding is removed.
        Fecha1.Refresh()

        Label2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label23.DataBindings.Clear()
        Label25.DataBindings.Clear()
        Label88.DataBindings.Clear()
        Label89.DataBindings.Clear()

        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()

        TextBox24.DataBindings.Clear()
        TextBox23.DataBindings.Clear()
        TextBox22.DataBindings.Clear()
        TextBox21.DataBindings.Clear()
        TextBox28.DataBindings.Clear()
        TextBox27.DataBindings.Clear()
        TextBox26.DataBindings.Clear()
        TextBox25.DataBindings.Clear()
        TextBox32.DataBindings.Clear()
        TextBox31.DataBindings.Clear()
        TextBox30.DataBindings.Clear()
        TextBox29.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Resets the single detail-entry line after a line is added or abandoned.
    ''' </summary>
    Private Sub LimpiarDetalle()

        ' Volcar1/Volcar2 and Borrar1/Borrar2 are pairs in the same position. Bringing the first
        ' of each pair to the front makes it the visible, clickable one.
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox6.Text = "" 'PRODUCTO
        TextBox7.Text = "" 'LOTE
        TxtMoneda33.Text = "" 'CANTIDAD
        TxtMoneda3.Text = "" ' CODENVASE
        TxtMoneda4.Text = "" 'CANTENVASE
        TxtMoneda5.Text = "" 'CODPACKENVASE
        TxtMoneda8.Text = "" 'CANTPACKENVASE
        ' TxtMoneda8 is locked here, so its value cannot be typed until other code makes it
        ' editable again.
        TxtMoneda8.ReadOnly = True
        TxtMoneda35.Text = "" 'CONTENIDO

        TxtMoneda35.Tag = ""

    End Sub
    ''' <summary>
    ''' One-time setup at load: creates the shared DataTables, sets captions and fonts, sets decimal
    ''' counts, hides unused inputs, and attaches the Escape handler. Calling it again would add
    ''' Salir a second time, so each Escape would be handled twice.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label1.Text = "Origen*"
        Label4.Text = "Destino*"
        Label6.Text = "Comprobante*"
        Label7.Text = "Número"
        Label8.Text = "Fecha*"
        Label10.Text = "Moneda*"
        Label11.Text = "Cotizacion"
        Label17.Text = "Producto*"
        Label15.Text = "Cantidad"
        Label14.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total"
        Label52.Text = "Timbrado"
        Label24.Text = "Lote Origen"
        Label22.Text = "Lote Destino"
        Label12.Text = "CI"
        Label29.Text = "Precinta Arriba 1"
        Label30.Text = "Precinta Arriba 2"
        Label32.Text = "Precinta Arriba 3"
        Label34.Text = "Precinta Arriba 4"
        Label46.Text = "Precinta Arriba 5"
        Label45.Text = "Precinta Arriba 6"
        Label43.Text = "Precinta Lat 1"
        Label35.Text = "Precinta Lat 2"
        Label50.Text = "Precinta Lat 3"
        Label49.Text = "Precinta Lat 4"
        Label48.Text = "Precinta Lat 5"
        Label47.Text = "Precinta Lat 6"
        Label55.Text = "Precinta Lat 7"
        Label54.Text = "Precinta Lat 8"
        Label53.Text = "Precinta Aux 1"
        Label51.Text = "Precinta Aux 2"
        FlatCheckBox1.Text = "Sin Producción"


        ' Quantity-type boxes use the CANDECIMALESCANTIDAD precision, while TxtMoneda8 is fixed at
        ' 5 decimals and TxtMoneda3 and TxtMoneda28 at 0.
        TxtMoneda3.TxtMonedaDecimales = 0
        TxtMoneda8.TxtMonedaDecimales = 5

        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda28.TxtMonedaDecimales = 0
        TxtMoneda29.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda30.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda33.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda34.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda35.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        TextBox8.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda4.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False

        Label89.Visible = False
        Label91.Visible = False
        TextBox12.Enabled = False
        ' With a 1-point font and white text, the caption of cmdGrabar is set but not readable on
        ' the button.
        Me.cmdGrabar.Font = New Font("Microsoft Sans Serif", 1, FontStyle.Regular)
        Me.cmdGrabar.ForeColor = System.Drawing.Color.White
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label42.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label44.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda34.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Me.cmdGrabar.Font = New Font("Microsoft Sans Serif", 1, FontStyle.Regular)

        Label16.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        Label16.ForeColor = Color.Blue

        Label88.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label88.ForeColor = Color.IndianRed

        Label89.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label89.ForeColor = Color.IndianRed


        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Browse mode: navigation, search, print, delete and resend are on, while save, cancel, import
    ''' and the detail buttons are off. The MediumSpringGreen colour on Label19 shows this mode, and
    ''' MediumTurquoise shows editing mode.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdImprimir.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.btn_ReenvioVenta.Enabled = True
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
        Me.cmdImportar.Enabled = False
        Label19.BackColor = Color.MediumSpringGreen
    End Sub
    ''' <summary>
    ''' Editing mode, the reverse of HabilitarBotones. It does not change btn_ReenvioVenta, so
    ''' callers that must block resending, such as Nuevo, disable it themselves.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdImprimir.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
        Me.cmdImportar.Enabled = True
        Label19.BackColor = Color.MediumTurquoise
    End Sub
    ''' <summary>
    ''' Starts a blank transfer: it clears all fields, switches to editing mode, loads the user name
    ''' and sets the default currency. The "&amp;Grabar" caption, with G as the keyboard shortcut,
    ''' tells this new-record save apart from "&amp;Grabar Mod." set by Modificar.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()
        Estado = 0
        FlatCheckBox1.Checked = False
        FlatCheckBox1.Text = "Sin Producción"
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        btn_ReenvioVenta.Enabled = False
        Label89.Visible = False
        Label91.Visible = False
        TextBox4.Enabled = True
        usuario = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
        Label88.Text = usuario
        ' The local machine date overrides the date Limpiar loaded a few lines earlier.
        Fecha1.Text = Now.ToShortDateString
        consultaRucGrabarpara_queataje = False
        mensajeBw = ""
        MonedaPredeterminada()
        TextBox1.Focus()

    End Sub
    ''' <summary>
    ''' Switches to editing mode only if the user answers Yes. The loaded record is not cleared, so
    ''' its values can be edited in place. Focus goes to the destination field.
    ''' </summary>
    Private Sub Modificar()
        If MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Transferencia de Productos") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Returns Nothing if the stamp number for this receipt type, machine IP and branch is not
    ''' exactly 8 characters after trimming. It returns the number when the receipt date falls
    ''' within the validity range, or a string starting with "ERROR:" otherwise. Callers must handle
    ''' all three cases, which is why the return type is Object.
    ''' </summary>
    Private Function verificaTimbrado(ByVal codcomprobante As Long, ByVal fecComprobante As Date, ByVal codSucursal As Long) As Object
        Dim nrotimbrado As Object = Nothing
        Dim nrotimbradoLargo As String = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODCOMPROBANTE = " & codcomprobante & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursal, EmpCodigo).Trim()
        If nrotimbradoLargo.Length = 8 Then

            Try
                Dim inicioValidez As Date = funcion.Descripcion_Tabla_Fecha("INICIOVALIDEZ", "DETPC", "CODCOMPROBANTE = " & codcomprobante & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursal, EmpCodigo)
                Dim finValidez As Date = funcion.Descripcion_Tabla_Fecha("VALIDEZ", "DETPC", "CODCOMPROBANTE = " & codcomprobante & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursal, EmpCodigo)
                ' Both bounds are inclusive, so a receipt dated exactly on the start or end date
                ' is accepted. A date one day after the end date gives TIMBRADO_VENCIDO, and one
                ' day before the start date gives TIMBRADO_FUERA_DE_RANGO.
                If fecComprobante >= inicioValidez And fecComprobante <= finValidez Then
                    nrotimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODCOMPROBANTE = " & codcomprobante & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursal, EmpCodigo).Trim()
                ElseIf finValidez < fecComprobante Then
                    nrotimbrado = "ERROR:TIMBRADO_VENCIDO"
                ElseIf inicioValidez > fecComprobante Then
                    nrotimbrado = "ERROR:TIMBRADO_FUERA_DE_RANGO"
                End If

            Catch ex As Exception
                ' Any failure while reading or converting either validity date is reported as this
                ' single error instead of being thrown.
                nrotimbrado = "ERROR:RANGO_VALIDEZ_INVALIDO"
            End Try


        End If
        Return nrotimbrado

    End Function


#End Region

End Class
End Namespace
