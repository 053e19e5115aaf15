' Runs the start-up, reset and shutdown side of the transfer form: it remembers two gradient
' colours per form in ElriVo.xml, paints the background with them, wipes the header, detail and
' container fields, and switches between browse mode and edit mode. Load calls Texto and then
' Nuevo, so captions, decimal settings and the Escape handler are ready before the first reset.
' Nuevo clears everything through Limpiar and LimpiarDetalle and then enters edit mode. The Color1
' and Color2 fields link ColorChanged to _Closing, which writes them back to the XML file.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both colour pickers share this handler. Refresh repaints the gradient right away, and the
    ''' colour names are kept in Color1 and Color2 for _Closing to save. Color.Name gives a known
    ''' colour name, or a hex ARGB string for custom colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

#Region "Cambio Color de Fondo"
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor at the top-left corner to BottomRightColor at
    ''' the bottom-right corner. It covers the whole client area, so the base background painting is
    ''' not needed.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally so a GDI handle is released even when filling
            ' fails. Paint errors are swallowed so they never surface during a repaint.
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Errors from MakeDataStyle are ignored so that resizing still repaints. Refresh redraws the
    ''' gradient across the new client size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the colours saved by _Closing. Only "add" nodes under configuration/Usuario whose key
    ''' is the form name plus "Color1" or "Color2" are applied; any other keys are left alone.
    ''' Setting the pickers' colours can raise ColorChanged, which also fills Color1 and Color2.
    ''' </summary>
    Private Sub Configuraciones()
        Dim miAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = miAssembly.Location
        Dim File As String
        File = ruta
        File = IO.Path.GetDirectoryName(ruta)
        ' The settings file is looked up in the folder of the running assembly, not in the current
        ' directory.
        Dim info As New IO.FileInfo(File & "\ElriVo.xml")
        Dim xmlD1 As Xml.XmlDocument
        xmlD1 = New Xml.XmlDocument
        Dim xmlNodos As Xml.XmlNode
        xmlD1.Load(info.FullName)
        For Each xmlNodos In xmlD1.Item("configuration").Item("Usuario")
            If xmlNodos.Name = "add" Then

                If xmlNodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xmlNodos.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xmlNodos.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' The order matters: Texto creates the DataTables and hooks the Escape handler before Nuevo
    ''' clears and prepares the form.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
        intentoReenvios = 0
    End Sub

    ''' <summary>
    ''' Saves the colours back into ElriVo.xml on every close. It only overwrites the value of
    ''' existing Color1 and Color2 entries for this form; if an entry is missing, nothing is added
    ''' for it.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim miAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = miAssembly.Location
        Dim File As String
        File = ruta
        File = IO.Path.GetDirectoryName(ruta)
        Dim info As New IO.FileInfo(File & "\ElriVo.xml")
        Dim xmlD1 As Xml.XmlDocument
        xmlD1 = New Xml.XmlDocument
        Dim xmlNodos As Xml.XmlNode
        xmlD1.Load(info.FullName)
        For Each xmlNodos In xmlD1.Item("configuration").Item("Usuario")
            If xmlNodos.Name = "add" Then

                If xmlNodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xmlNodos.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlNodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xmlNodos.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        xmlD1.Save(info.FullName)
    End Sub

    ''' <summary>
    ''' Escape (code 27) works in layers. If the container panel is open, it closes that panel;
    ''' otherwise, if an edit is in progress (Cancel is enabled), it cancels the edit; only in
    ''' browse mode does it close the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            If Panel3.Visible = True Then
                cmdCancelarEnvase_Click(Nothing, Nothing)
            Else
                If cmdCancelar.Enabled Then
                    Cancelar()
                Else
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets every header and total field, the detail and container tables and grids, and all
    ''' state flags, so the next record starts from zero. Clearing the table styles and DataSource
    ''' keeps stale columns from showing.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox20.Text = ""
        TextBox8.Text = ""
        TextBox8.ReadOnly = True
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        TextBox9.Text = ""
        TextBox9.Enabled = True

        Label23.Text = ""
        ' A Tag of "0" marks that no lot code is chosen yet for TextBox9, and the same goes for
        ' TextBox10 below.
        TextBox9.Tag = "0"

        TextBox10.Text = ""
        Label25.Text = ""
        TextBox10.Tag = "0"
        detTransferencias.Rows.Clear()
        dtEnvase.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda8.Text = ""

        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda34.Text = ""


        Label2.Text = ""
        Label3.Text = ""
        Label5.Text = ""
        Label9.Text = ""
        Label42.Text = ""
        Label16.Text = ""
        ' Gets the current date from the database server, using CONVERT style 103 (dd/mm/yyyy),
        ' instead of the local clock. CDate parses it with the current culture before it goes into
        ' Fecha1.
        Fecha1.Text = CStr(CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)))
        cmdGrabar.Text = ""
        Estado = 0
        EstadoDetalle = 0
        EstadoDetalle9 = 0
        CodTicketBal = 0
        FlatCheckBox1.Checked = False
        iniciarProduccion = False

        actualizarProduccion = False
        actualizarProduccionBalanceado = False
        actualizarProduccionDevolucion = False
        actualizarProduccionProducto = False
        usarDestino = False
    End Sub
    ''' <summary>
    ''' Clears only the container entry fields and the container grid, leaving the header and the
    ''' product detail as they are.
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
        TxtMoneda7.Text = ""
        Label21.Text = ""
        Label39.Text = ""
        dtEnvase.Rows.Clear()
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Removes the data bindings from the header controls. Adding a second binding to the same
    ''' property would throw, so this must run before the controls are bound to another record.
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
        TextBox14.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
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
    End Sub
    ''' <summary>
    ''' Clears the product-line entry fields. It also brings Volcar1 and Borrar1 in front of Volcar2
    ''' and Borrar2 in z-order, so the first buttons of each pair are the ones on top.
    ''' </summary>
    Private Sub LimpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda8.ReadOnly = True
        TxtMoneda35.Text = ""
        TxtMoneda35.Tag = ""
    End Sub

    ''' <summary>
    ''' One-time set-up at load: it creates the lookup tables, sets the captions and the decimal
    ''' places of the amount boxes, hides some fields, and sets fonts. It should run only once,
    ''' because each call attaches Salir to KeyPress again, and Escape would then be handled more
    ''' than once.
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
        FlatCheckBox1.Text = "Sin Producción"
        FlatCheckBox2.Text = "Sin Producción Gallina"
        ' Quantity boxes use the shared CANDECIMALESCANTIDAD setting. Cost (TxtMoneda8) is fixed
        ' at 5 decimals and TxtMoneda28 at 0.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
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
        cmdGrabar.Font = New Font("Microsoft Sans Serif", 1, FontStyle.Regular)
        cmdGrabar.ForeColor = Color.White
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label42.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label44.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda34.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        cmdGrabar.Font = New Font("Microsoft Sans Serif", 1, FontStyle.Regular)
        Label16.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        Label16.ForeColor = Color.Blue
        Label88.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label88.ForeColor = Color.IndianRed
        Label89.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label89.ForeColor = Color.IndianRed
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, search, print, delete and resend are on, while save, cancel, import
    ''' and the detail buttons are off. The MediumSpringGreen colour on Label19 marks this mode.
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
        btn_ReenvioVenta.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
        cmdImportar.Enabled = False
        Label19.BackColor = Color.MediumSpringGreen
    End Sub

    ''' <summary>
    ''' Edit mode is the exact reverse of HabilitarBotones for the buttons it sets, and
    ''' MediumTurquoise on Label19 marks it. The resend button is not touched here, so callers set
    ''' it themselves.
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
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
        cmdImportar.Enabled = True
        Label19.BackColor = Color.MediumTurquoise

    End Sub
    ''' <summary>
    ''' Starts a new transfer: it clears the form, shows the current user's name, enters edit mode
    ''' with the "&amp;Grabar" caption, takes the date from the server, and puts focus on the origin
    ''' field.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()

        usuario = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
        Label88.Text = usuario

        Label89.Visible = False
        Label91.Visible = False
        Estado = 0
        FlatCheckBox1.Checked = False
        FlatCheckBox1.Text = "Sin Producción"
        FlatCheckBox2.Text = "Sin Producción Gallina"
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        Fecha1.Text = funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)
        ' Runs after DeshabilitarBotones, which leaves the resend button as it was, so resending
        ' stays off while a new record is entered.
        btn_ReenvioVenta.Enabled = False

        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Enters edit mode only when the user answers Yes. The "&amp;Grabar Mod." caption sets the
    ''' save button apart from the caption used for a new record.
    ''' </summary>
    Private Sub Modificar()
        If MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencia de Productos") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the stamp number for this receipt type, this machine's IP and this branch. Only an
    ''' 8-character number is checked against its validity dates; any other length returns Nothing.
    ''' If the date is inside the inclusive range, the trimmed number is returned; otherwise an
    ''' "ERROR:" string is returned.
    ''' </summary>
    Private Function verificaTimbrado(codcomprobante As Long, fecComprobante As Date, codSucursal As Long)
        If funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODCOMPROBANTE = " & codcomprobante & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursal, EmpCodigo).Trim.Length = 8 Then
            Try
                Dim inicioValidez As Date = CDate(funcion.Descripcion_Tabla("INICIOVALIDEZ", "DETPC", "CODCOMPROBANTE = " & codcomprobante & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursal, EmpCodigo))
                Dim fechaValidez As Date = CDate(funcion.Descripcion_Tabla("VALIDEZ", "DETPC", "CODCOMPROBANTE = " & codcomprobante & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursal, EmpCodigo))
                If fecComprobante >= inicioValidez And fecComprobante <= fechaValidez Then
                    Return funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODCOMPROBANTE = " & codcomprobante & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursal, EmpCodigo).Trim()
                ElseIf fechaValidez < fecComprobante Then
                    Return "ERROR:TIMBRADO_VENCIDO"
                ElseIf inicioValidez > fecComprobante Then
                    Return "ERROR:TIMBRADO_FUERA_DE_RANGO"
                End If
            Catch ex As Exception
                ' Any failure while reading or converting the validity dates, such as a value
                ' CDate cannot parse, gives this code instead of throwing.
                Return "ERROR:RANGO_VALIDEZ_INVALIDO"
            End Try
        End If
        Return Nothing
    End Function


End Class
End Namespace
