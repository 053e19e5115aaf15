' Windows form that voids a purchase voucher of type 014 or 101, the types the code accepts as
' AUTOFACTURA. The user picks the voucher type, then the purchase, and for electronic vouchers an
' annulment reason, and then presses the annul button. Validating the purchase field resolves its
' CODCOMPRA into TextBox4.Tag, fills the supplier, total and currency fields, and loads the detail
' and header tables that Anular later passes to SentCompras.Anular. Anular refuses when dependent
' records exist; for electronic vouchers it either sends the annulment to the web service directly
' or, when the purchase is three or more days old, goes through enviarconsulta, which queries the
' voucher status first. The form's gradient colours are read from and written back to ElriVo.xml
' beside the executing assembly.
Imports System.ComponentModel
Imports JalreNix
Imports System.Data.SqlClient
Imports Funcion
Imports SentCompras

Namespace Stock
Partial Public Class AnularAutofactura

    Dim sentFuncion As New Funcion.Funcion
    Dim SentCompras As New SentCompras.Compras
    ''' <summary>
    ''' Filled when the purchase field is validated; the branch actually passed to the annul calls
    ''' is the separate sucursal field, which Anular re-reads from COMPRAS.
    ''' </summary>
    Dim codSucursal As Long
    Dim dtDetalle As DataTable
    Dim dtPaganza As DataTable
    Dim dtCabecera As DataTable
    ''' <summary>
    ''' Built with whatever FAC_URL holds when the form is created; both annul paths re-read FAC_URL
    ''' from VENTASCONFIG and rebuild this client before sending.
    ''' </summary>
    Dim FacturacionElectronicaServices As New JalreNix.Ws(FAC_URL)
    ''' <summary>
    ''' Result of the last web-service annul request; Anular reads it after the direct send to
    ''' choose between the retry prompt and the local annulment.
    ''' </summary>
    Dim enviarComprobante As Boolean
    Dim ConsultaFactura As New JalreNix.ReEnvio_ReConsulta(URL)
    ''' <summary>
    ''' Holds the rows returned by SentCompras.Dtauto for the current purchase; enviarconsulta
    ''' clears and reloads it on each call.
    ''' </summary>
    Dim dtAUTO As New DataTable
    ''' <summary>
    ''' Outcome flag that enviarconsulta sets for Anular; Anular sets it to False before each call,
    ''' so a path that never assigns it still reads as failure.
    ''' </summary>
    Private _resultado As Boolean
    ''' <summary>
    ''' Colour names captured by ColorChanged; _Closing writes these two values back to the
    ''' configuration file.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    Dim sucursal As Long
    Dim moneda As Long

    ''' <summary>
    ''' ban flags that more than one purchase shares the typed number, contador makes
    ''' VerificarUnicoCompro run its count query only once per edit, and cantidad holds that count.
    ''' </summary>
    Dim ban As Integer = 0
    Dim contador As Integer
    Dim cantidad As Integer

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the gradient with the new colours before their names are stored for
        ' saving on close.
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The brush is disposed in Finally even when painting fails, so an exception in the empty
        ' Catch does not leak the GDI+ object.
        Dim brush As Brush = Nothing
        Try
            ' ForwardDiagonal runs from TopLeftColor in the top-left corner to BottomRightColor in
            ' the bottom-right. LinearGradientBrush throws on a zero-sized rectangle, such as when
            ' the form is minimised, and the empty Catch absorbs that case.
            brush = New Drawing2D.LinearGradientBrush( _
               Me.ClientRectangle, _
               TopLeftColor.Color, _
               BottomRightColor.Color, _
               Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub

    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient is computed from ClientRectangle, so it must be redrawn at every size
        ' change or stretched areas keep the old gradient.
        Me.Refresh()
    End Sub

    Private Sub Anular_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: Texto creates the empty tables and the Escape handler, Limpiar resets the
        ' fields, and only then are the saved colours applied.
        Call AsignarEventos(Me)
        Call Texto()
        Call Limpiar()
        Call Configuraciones()
        Me.TextBox3.Focus()
    End Sub

    Private Sub Texto()
        ' Both tables start empty so they exist before a purchase is loaded; dtCabecera stays
        ' Nothing until CargarCabecera runs from the purchase validation.
        dtDetalle = New DataTable("DETALLE")
        dtPaganza = New DataTable("COBRANZA")
        Me.Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TextBox4.ForeColor = Color.IndianRed
        Me.Label4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Label5.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TxtMoneda4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ' Salir closes the form on Escape (ASCII 27).
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub Limpiar()
        Me.TextBox3.Tag = 0 : Me.TextBox3.Text = "" : Me.Label20.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox1.Tag = 0 : Me.TextBox1.Text = "" : Me.Label4.Text = ""
        Me.TxtMoneda4.Text = ""
        ' Resets the amount box to the default decimal count; TextBox4_Validated lowers it to 0
        ' for currencies without decimals.
        Me.TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codSucursal = 0
        Me.Label6.Text = ""

    End Sub

    Sub Configuraciones()

        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly()

        Dim a As String
        a = asm.Location

        Dim s As String = a
        s = System.IO.Path.GetDirectoryName(a)

        Dim info As System.IO.FileInfo = New System.IO.FileInfo(s + "\" + "ElriVo.xml")

        Dim xml As New Xml.XmlDocument
        xml.Load(info.FullName)

        Dim xn As Xml.XmlNode

        ' Only <add> children of configuration/Usuario whose key is the form name plus "Color1" or
        ' "Color2" are applied; other entries are ignored. If either element is missing, xml(...)
        ' yields Nothing and the loop throws.
        For Each xn In xml("configuration")("Usuario")
            If xn.Name = "add" Then
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If


                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next xn
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As System.Reflection.Assembly
        asm = System.Reflection.Assembly.GetExecutingAssembly()

        Dim a As String
        a = asm.Location

        Dim s As String = a
        s = System.IO.Path.GetDirectoryName(a)

        Dim info As System.IO.FileInfo = New System.IO.FileInfo(s + "\" + "ElriVo.xml")

        Dim xml As New Xml.XmlDocument
        xml.Load(info.FullName)

        Dim xn As Xml.XmlNode

        ' Same lookup as Configuraciones, but here the matching value attributes are overwritten
        ' and the whole file is saved, so keys not already present in the file are never added.
        For Each xn In xml("configuration")("Usuario")
            If xn.Name = "add" Then
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xn.Attributes.GetNamedItem("value").Value = color1
                End If

                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xn.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next xn
        xml.Save(info.FullName)

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Close()
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Call Anular()
    End Sub

    Private Sub Anular()
        ' CODCOMPRA resolved by the purchase lookup or validation; every dependency check below
        ' filters on it.
        Dim codCompra As Long = Me.TextBox4.Tag
        Dim codOrden As Long
        Dim fecha As Date
        Dim codPlanilla As Long
        Dim Comprobante As Short
        Dim Comprobante1 As Short
        If TextBox3.Text = "" Then
            Call Mensaje("Ingrese un Comprobante")
            Me.TextBox3.Focus()
            Exit Sub
        End If

        If Me.TextBox4.Text = "" Then
            Call Mensaje("Ingrese un Número")
            Me.TextBox4.Focus()
            Exit Sub
        End If
        ' The purchase date is read as dd/mm/yyyy (style 103) and checked against the closing
        ' date; the same fecha is later passed to SentCompras.Anular.
        fecha = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHACOMPRA,103),'')", "COMPRAS", "CODCOMPRA", Val(Me.TextBox4.Tag), EmpCodigo)
        If Not ControlFechaCierre(fecha) Then
            Call Mensaje("No es posible Anular este comprobante, La fecha del Movimiento es menor a la Fecha de Cierre actual")
            Exit Sub
        End If

        ' Each check below queries a dependent table for this purchase and stops at the first hit,
        ' so the annulment proceeds only when no payment, payroll, cheque payment order,
        ' retention, purchase-book entry, credit note, poultry production or accounting entry
        ' refers to it.
        If funcion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & codCompra & " ") > 0 Then
            Call Mensaje("Esta compra no se puede anular porque ya tiene pagos aplicados")
            Exit Sub
        End If

        codPlanilla = funcion.Validar_Tabla("codplanilla", "planilladetalle", "codcompra = " & codCompra & "--", codCompra, EmpCodigo)

        If codPlanilla > 0 Then
            MsgBox("No puede anular este cheque porque esta asociado a la Planilla de Pagos Nº " & funcion.Validar_Tabla("numplanilla", "planilla", "codplanilla = " & codPlanilla & "--", Val(Me.TextBox1.Text), EmpCodigo) & ".")
            Exit Sub
        End If

        codOrden = funcion.Validar_Tabla("NROORDEN", "ORDENPAGO", "CODCOMPRA", codCompra, EmpCodigo)

        If funcion.Maximo("NROORDEN", "ORDENPAGOCHEQUE WHERE NROORDEN = " & codOrden & " ") > 0 And funcion.Maximo("CODDEBITO", "COMPRASCHEQUESEMITIDOS WHERE CODCOMPRA = " & codCompra & " ") <= 0 Then
            Call Mensaje("Esta compra no se puede anular porque tiene una Orden de pago con Cheque")
            Exit Sub
        End If

        If funcion.Maximo("NROORDEN", "ORDENPAGOCHEQUE WHERE NROORDEN = " & codOrden & " ") > 0 Then
            Call Mensaje("Esta compra no se puede anular porque tiene una Orden de pago con Cheque")
            Exit Sub
        End If

        If funcion.Maximo("CODCOMPRA", "PAGORETENFACTURA WHERE CODCOMPRA = " & codCompra & " ") > 0 Then
            Call Mensaje("Esta compra no se puede anular porque tiene una Retención")
            Exit Sub
        End If

        If funcion.Maximo("CODCOMPRA", "CONCOMPRAS WHERE CODCOMPRA = " & codCompra & " ") > 0 Then
            Call Mensaje("Esta compra no se puede anular porque ya fue integrada al Libro de Compras")
            Exit Sub
        End If

        If funcion.Maximo("CODCOMPRA", "COMPRAS WHERE CODCOMPRA = " & codCompra & " And CODCONCOMPRA Is NOT NULL ") > 0 Then
            Call Mensaje("Esta compra no se puede anular porque ya fue generado en el Libro de Compras")
            Exit Sub
        End If
        If funcion.Maximo("CODCOMPRA", "PAGONOTACREDITO WHERE CODCOMPRA = " & codCompra & " ") > 0 Then
            Call Mensaje("Esta compra no se puede anular porque tiene Nota de Crédito")
            Exit Sub
        End If
        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "CODCOMPRA", codCompra, EmpCodigo) > 0 Then
            Call Mensaje("Esta compra no se puede anular porque forma parte de una Producción de Pollos")
            Exit Sub
        End If
        If sentFuncion.Maximo("CODCOMPRA", "MOVIASIENTOMOVI WHERE CODCOMPRA = " & Val(Me.TextBox4.Tag) & " ") > 0 Then
            Call Mensaje("Esta compra no se puede anular porque ya fue generado el asiento correspondiente")
            Me.TextBox3.Focus()
            Exit Sub
        End If

        ' ELECTRONICO flag of the selected voucher type; a value of 1 requires a reason and sends
        ' the annulment through the electronic invoicing service.
        Comprobante = funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag,
          EmpCodigo)
        If (motTXT.Text = "" And Comprobante = 1) Then
            MsgBox("Debe cargar el MOTIVO DE LA ANULACION")
            motTXT.Focus()
        Else

            ' The voucher type stored on the purchase must equal the selected type; on a mismatch
            ' the form is cleared instead of voiding a purchase of another type.
            Comprobante1 = funcion.Validar_Tabla("CODCOMPROBANTE", "COMPRAS", "CODCOMPRA", TextBox4.Tag, EmpCodigo)

            If TextBox3.Text <> "" Then
                If TextBox3.Tag <> Comprobante1 Then
                    Call Mensaje("NO COINCIDEN COMPROBANTE")
                    Call Limpiar()
                    TextBox3.Focus()
                    Exit Sub
                End If
            End If

            ' These values are read from the stored purchase rather than the screen and passed
            ' unchanged to SentCompras.Anular.
            sucursal = funcion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", TextBox4.Tag, EmpCodigo)
            Dim CotizacionVenta As Double = funcion.Descripcion_Tabla("COTIZACION1", "COMPRAS", "CODCOMPRA", Val(Me.TextBox4.Tag), EmpCodigo)
            Dim CotizacionCompra As Double = funcion.Descripcion_Tabla("COTIZACION2", "COMPRAS", "CODCOMPRA", Val(Me.TextBox4.Tag), EmpCodigo)
            Dim NroTimbrado As Integer = funcion.Descripcion_Tabla("NROTIMBRADO", "COMPRAS", "CODCOMPRA", Val(Me.TextBox4.Tag), EmpCodigo)
            Dim fechaCVisor As String = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)

            If MsgBox("¿Está seguro de anular este comprobante?", vbQuestion + vbYesNo, "Anular") = vbYes Then
                If Comprobante = 1 Then


                    Dim fechaCompra As String = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", TextBox4.Tag,
                          EmpCodigo)
                    Dim CDC As String = funcion.Descripcion_Tabla("CDC", "COMPRAS", "CODCOMPRA", TextBox4.Tag, EmpCodigo)
                    ' DateDiff with "D" counts day boundaries between the purchase date and
                    ' fechaCVisor, both dd/mm/yyyy strings parsed under the current culture. A
                    ' purchase three days old gives 3 and takes the status-query path; one two
                    ' days old gives 2 and sends the annulment directly.
                    Dim dias As Long = DateDiff("D", fechaCompra, fechaCVisor)

                    ' On this path enviarconsulta performs any local annulment itself, so Anular
                    ' returns here whatever the result and does not reach the enviarComprobante
                    ' check below.
                    If dias >= 3 Then
                        _resultado = False
                        ' Passing dias lets enviarconsulta refuse with the 72-hour message when
                        ' the service reports the voucher as not yet annulled.
                        Call enviarconsulta(TextBox4.Text.ToString(), Me.TextBox4.Tag.ToString, CDC, dias)
                        If _resultado = False Then
                            MsgBox("Inconvenientes en la anulacion, no se pudo realizar el proceso" & vbCrLf &
                            "Consulte con su Adminsitrador o Soporte")
                            Exit Sub

                        End If
                        Exit Sub
                    Else
                        ' The annulment request carries the purchase code, the CDC stored on the
                        ' purchase and the reason description shown in Label8.
                        FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG",
                                " CODEMPRESA = " & EmpCodigo & "---AVE MARIA",
                                "",
                                EmpCodigo)

                        FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
                        enviarComprobante = FacturacionElectronicaServices.Anular(TextBox4.Tag,
                                                                                       CDC,
                                                                                       Me.Label8.Text, EmpCodigo, 8)

                    End If

                    ' A failed send can be retried through enviarconsulta without a day count, so
                    ' a NO_ANULADO status there triggers a fresh send and the local annulment.
                    If enviarComprobante = False Then
                        If MsgBox("Error en el Envio. ¿Reenviar Nuevamente la peticion a la SET?", vbQuestion + vbYesNo, "Anular") = vbYes Then
                            _resultado = False
                            Call enviarconsulta(TextBox4.Text.ToString(), Me.TextBox4.Tag.ToString, CDC)
                            If _resultado = False Then
                                MsgBox("Inconvenientes en la anulacion, no se pudo realizar el proceso" & vbCrLf &
                                     "Consulte con su Adminsitrador o Soporte")
                                Exit Sub
                            End If
                        Else
                            Exit Sub
                        End If

                    Else
                        ' The local annulment runs only after the service accepted the request, so
                        ' a voucher is never voided locally while it is still valid at the
                        ' service.
                        If (Me.SentCompras.Anular(TextBox4.Tag, dtDetalle,
                                                dtCabecera, sucursal, EmpCodigo, TextBox3.Tag, UsuCodigo, moneda, TxtMoneda4.TxtMonedaBase, CotizacionVenta, CotizacionCompra, fecha, NroTimbrado)) Then
                            Call Mensaje("Comprobante anulado correctamente")
                            Call Limpiar()
                        Else
                            Call Mensaje("Comprobante no ha sido anulado")
                        End If

                    End If
                Else
                    ' Non-electronic vouchers skip the service and are voided locally right after
                    ' the confirmation.
                    If (Me.SentCompras.Anular(TextBox4.Tag, dtDetalle,
                            dtCabecera, sucursal, EmpCodigo, TextBox3.Tag, UsuCodigo, moneda, TxtMoneda4.TxtMonedaBase, CotizacionVenta, CotizacionCompra, fecha, NroTimbrado)) Then
                        Call Mensaje("Comprobante anulado correctamente")
                        Call Limpiar()
                    Else
                        Call Mensaje("Comprobante no ha sido anulado")
                    End If
                End If

            End If

            TextBox3.Focus()
        End If

    End Sub

    Sub CargarDetalle()
        ' These loaders use the current TextBox4.Tag and run at the end of TextBox4_Validated;
        ' Anular passes dtDetalle and dtCabecera as loaded then.
        dtDetalle = Me.SentCompras.DsRecorrerDetalle(Val(Me.TextBox4.Tag), 0)
    End Sub

    Sub CargaFacturaCobrar()
        dtPaganza = Me.SentCompras.DsRecorrerCuotas(Val(Me.TextBox4.Tag))
    End Sub

    Sub CargarCabecera()
        Me.dtCabecera = Me.SentCompras.DsRecorrerDescripcion(Me.TextBox4.Tag)
    End Sub

    ''' <summary>
    ''' Counts purchases with the typed number; for example, with two matching purchases cantidad is
    ''' 2, ban becomes 1 and the user is told to pick one through the lookup. contador then blocks
    ''' the query until a key edit resets it to 0, and ban stays 1 until a lookup selection resets
    ''' it.
    ''' </summary>
    Public Sub VerificarUnicoCompro()
        If contador = 0 Then

            cantidad = funcion.Descripcion_Tabla("COUNT(CODCOMPRA)", "COMPRAS", "NUMCOMPRA", Me.TextBox4.Text.Trim, EmpCodigo)

            If cantidad > 1 Then
                ban = 1
            End If

            If ban = 1 Then
                Call Mensaje("Hay más de una factura con este número. Favor seleccionar la factura por medio de la ayuda.")
            End If
            contador = contador + 1
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter (13) moves on to the purchase number, and '*' (42) opens the voucher-type lookup.
        If KeyAscii = 13 Then
            Me.TextBox4.Focus()
        End If

        If KeyAscii = 42 Then
            ' Buscar_Tabla returns its choice through the shared Campo_* variables, with "0"
            ' meaning nothing was chosen. The filter lists only the two types that
            ' TextBox3_Validated accepts.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "(NUMTIPOCOMPRO = '014' OR NUMTIPOCOMPRO = '101') AND CODEMPRESA =")
            If Campo_clave_tablas = "0" Then
                Me.TextBox3.Tag = 0 : Me.TextBox3.Text = "" : Me.Label20.Text = ""
            Else
                Me.TextBox3.Tag = Campo_clave_tablas : Me.TextBox3.Text = Campo_numero_tablas : Me.Label20.Text = Campo_descripcion_tablas
            End If
            ' A lookup choice sets contador to 1 so the duplicate-number warning is skipped; any
            ' other key except Enter resets contador so the check runs again on validation.
            ban = 0
            contador = 1
            e.Handled = True
        Else
            If KeyAscii <> 13 Then
                contador = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Tipo_comprovante As Short
        If KeyAscii = 13 Then
            Me.motTXT.Focus()
        End If


        If KeyAscii = 42 Then
            ' Lists only purchases of the selected voucher type, shown as type number, purchase
            ' number and supplier, with the purchase date as an extra column that Campo1_clave
            ' brings back into Label6.
            Buscar_Tabla("COMPRAS C INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR", "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(C.NUMCOMPRA) + ' - ' + LTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE))", "C.CODCOMPRA", "RTRIM(C.NROTIMBRADO)", "Buscar Compra", "C.CODCOMPROBANTE = " & TextBox3.Tag & " AND C.CODEMPRESA =", , , "CONVERT(VARCHAR(10), C.FECHACOMPRA, 103)", "Fecha")
            If Campo_clave_tablas = "0" Then
                Me.TextBox4.Text = ""
            Else
                Me.TextBox4.Tag = Campo_clave_tablas
                Me.TextBox4.Text = funcion.Descripcion_Tabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", Campo_clave_tablas, EmpCodigo)
                Me.Label6.Text = Campo1_clave

            End If
            ' Re-checks that the chosen purchase carries the selected voucher type, the same rule
            ' Anular enforces before voiding.
            Tipo_comprovante = funcion.Validar_Tabla("CODCOMPROBANTE", "COMPRAS", "CODCOMPRA", TextBox4.Tag, EmpCodigo)

            If TextBox3.Text <> "" Then
                If TextBox3.Tag <> Tipo_comprovante Then
                    Call Mensaje("NO COINCIDEN COMPROBANTE")
                    Call Limpiar()
                    TextBox3.Focus()
                    Exit Sub
                End If
            End If

            ban = 0
            contador = 1

            e.Handled = True
        Else
            If KeyAscii <> 13 Then
                contador = 0
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up and Down simply switch focus between the two code fields.
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If Me.TextBox3.Text <> "" Then
            Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

            ' Rejects any type number other than 014 or 101 even when
            ' validacion_codigo_tabla_dependiente accepted it.
            If Me.TextBox3.Text <> "014" And Me.TextBox3.Text <> "101" Then
                Call Mensaje("Sólo se admiten comprobantes AUTOFACTURA")
                Call Limpiar()
                Me.TextBox3.Focus()
            End If

        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim l As New Label
        Dim Tipo_comprovante As Short
        If Me.TextBox4.Text.Trim <> "" Then
            ' When no date is known yet, the latest FECHACOMPRA for that number is used, so a
            ' typed number resolves to its most recent purchase unless a date came from the
            ' lookup.
            If Me.Label6.Text.Trim = "" Then
                Me.Label6.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),MAX(FECHACOMPRA), 103) ", "COMPRAS", "NUMCOMPRA", Me.TextBox4.Text.Trim, EmpCodigo)
            End If
            VerificarUnicoCompro()
        End If

        ' Resolves CODCOMPRA from both the date in Label6 and the typed number, which separates
        ' purchases that share a number but not a date.
        Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, Label6, "CODCOMPRA", "COMPRAS", "CONVERT(VARCHAR(10),FECHACOMPRA, 103)", "FECHACOMPRA = '" & Me.Label6.Text & "' AND NUMCOMPRA", EmpCodigo))
        Tipo_comprovante = funcion.Validar_Tabla("CODCOMPROBANTE", "COMPRAS", "CODCOMPRA", TextBox4.Tag, EmpCodigo)

        If TextBox3.Text <> "" Then
            If TextBox3.Tag <> Tipo_comprovante Then
                Call Mensaje("NO COINCIDEN COMPROBANTE")
                Call Limpiar()
                TextBox3.Focus()
                Exit Sub
            End If
        End If

        If Me.TextBox4.Text <> "" Then
            codSucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", Val(Me.TextBox4.Tag), EmpCodigo)
            Me.TextBox1.Tag = sentFuncion.Validar_Tabla("CODPROVEEDOR", "COMPRAS", "CODCOMPRA", Val(Me.TextBox4.Tag), EmpCodigo)
            Me.TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Val(Me.TextBox1.Tag), EmpCodigo)
            Me.Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "PROVEEDOR", "CODPROVEEDOR", Val(Me.TextBox1.Tag), EmpCodigo)
            Me.TxtMoneda4.Text = sentFuncion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "COMPRAS", "CODCOMPRA", Val(Me.TextBox4.Tag), EmpCodigo)
            moneda = funcion.Validar_Tabla("CODMONEDA", "COMPRAS", "CODCOMPRA", TextBox4.Tag, EmpCodigo)
            ' A currency whose DECIMALES is 0 shows the total without decimals; any other value
            ' uses the application default CANDECIMALESIMPORTE.
            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
                Me.TxtMoneda4.TxtMonedaDecimales = 0
            Else
                Me.TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            End If
            Me.TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
            ' Loads the tables Anular needs, so the purchase field must be validated after the
            ' last change before the annul button is used.
            Call CargarDetalle()
            Call CargaFacturaCobrar()
            Call CargarCabecera()
        End If

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub


    Private Sub motTXT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles motTXT.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdAnular.Focus()
        End If

        If KeyAscii = 42 Then
            ' The chosen reason description lands in Label8, and that text is what the web
            ' annulment request sends.
            Buscar_Tabla("MOTIVOANULACION", "DESMOTIVO", "CODMOTIVO", "NUMMOTIVO", "Buscar Motivo Anulacion")
            If Campo_clave_tablas = "0" Then
                motTXT.Tag = 0 : motTXT.Text = "" : Label8.Text = ""
            Else
                motTXT.Tag = Campo_clave_tablas : motTXT.Text = Campo_numero_tablas : Label8.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub motTXT_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles motTXT.Validated
        ' Resolves a typed reason number to its description in Label8, the same label the lookup
        ' fills.
        Call Mensaje(funcion.descripcion_rango(motTXT, Label8, "NUMMOTIVO", "MOTIVOANULACION", "DESMOTIVO", EmpCodigo))
    End Sub


#Region " enviarconsulta "
    Private Sub enviarconsulta(ByVal Numero As String, Codigo As String, cdc As String, Optional Diasvenc As Integer = 0)
        ' Clears the previous rows so a purchase without Dtauto rows leaves the method with
        ' _resultado as the caller set it.
        dtAUTO.Rows.Clear()
        URL = sentFuncion.Descripcion_Tabla("FAC_URL3", "VENTASCONFIG",
                                            " CODEMPRESA = " & EmpCodigo & "---AVE MARIA",
                                            "",
                                            EmpCodigo)
        ConsultaFactura = New JalreNix.ReEnvio_ReConsulta(URL)
        Dim result As ReEnvio_ReConsulta
        Dim serie As String
        Dim numSucursal As String
        Dim numero1 As String
        Dim Estado As Short
        Dim fecha As String = ""
        Dim timbrado As String = ""
        Dim cotizacion1 As String = ""
        Dim cotizacion2 As String = ""

        dtAUTO = SentCompras.Dtauto(Val(Me.TextBox4.Tag))
        If dtAUTO.Rows.Count > 0 Then
            Dim f As Integer = 0
            ' Each iteration overwrites the variables, so the values used afterwards come from the
            ' last row returned.
            For f = 0 To dtAUTO.Rows.Count - 1
                Estado = dtAUTO.Rows(f).Item("ESTADO")
                fecha = dtAUTO.Rows(f).Item("FECHA")
                timbrado = dtAUTO.Rows(f).Item("NROTIMBRADO")
                cotizacion1 = dtAUTO.Rows(f).Item("COTIZACION1")
                cotizacion2 = dtAUTO.Rows(f).Item("COTIZACION2")
            Next
            ' Only ESTADO 0 is queried; any other state returns without changes and the caller
            ' reports failure.
            If Estado = 0 Then
                ' The voucher number is split by fixed positions, e.g. "0010020000123" gives serie
                ' "001", branch "002" and number "0000123". Text shorter than 13 characters makes
                ' Substring throw.
                serie = Numero.Substring(0, 3)
                numSucursal = Numero.Substring(3, 3)
                numero1 = Numero.Substring(6, 7)
                result = ConsultaFactura.ConsultaEstadoFactura(serie, numSucursal,
                                                        timbrado,
                                                        numero1,
                                                        4)

                sentFuncion.InsertarLog("CONSULA API: ESTADO ANULACION = " & result.Estado & "ESTADO COMPROBANTE = " & result.EstadoProceso & "; COMPROBANTE N° = " & Numero & "; FECHA = " & fecha, Val(Me.TextBox4.Tag), 8)
                ' The service already reports the voucher as annulled, so only the local annulment
                ' remains. _resultado becomes True even if that local step fails, because its own
                ' message has been shown.
                If result.Estado = "ANULADO" Or result.Estado = "ANULAR" Then

                    If Not ControlFechaCierre(fecha) Then
                        Call Mensaje("No es posible Anular este comprobante, La fecha del Movimiento es menor a la Fecha de Cierre actual")
                        Exit Sub
                    End If

                    If (Me.SentCompras.Anular(TextBox4.Tag, dtDetalle, dtCabecera, sucursal, EmpCodigo, TextBox3.Tag, UsuCodigo, moneda, TxtMoneda4.TxtMonedaBase, cotizacion1, cotizacion2, fecha, NroTimbrado)) Then
                        Call Mensaje("Comprobante anulado correctamente")
                        Call Limpiar()
                    Else
                        Call Mensaje("Comprobante no ha sido anulado")
                        Call Limpiar()
                    End If

                    _resultado = True
                ElseIf result.Estado = "NO_ANULADO" Then
                    ' Diasvenc is the day count from Anular; with 3 or more days the service
                    ' annulment is refused here. The retry path passes 0 and continues to a new
                    ' request.
                    If Diasvenc >= 3 Then
                        'da el error manda el mensaje
                        'cuando puede anular pero no quiso cerrar la venta y ahora quiere y ya paso mas de 72hras
                        MsgBox("El comprobante se encuentra fuera del rango" & vbCrLf &
               "De fecha valida para la anulacion no mayor a 72hrs.")
                        _resultado = False
                        Exit Sub
                    End If

                    If Not ControlFechaCierre(fecha) Then
                        Call Mensaje("No es posible Anular este comprobante, La fecha del Movimiento es menor a la Fecha de Cierre actual")
                        _resultado = False
                        Exit Sub
                    End If

                    FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG",
                         " CODEMPRESA = " & EmpCodigo & "---AVE MARIA",
                         "",
                         EmpCodigo)
                    FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
                    enviarComprobante = FacturacionElectronicaServices.Anular(TextBox4.Tag,
                                                                                          cdc,
                                                                                          Me.Label8.Text, EmpCodigo, 8)


                    ' The local annulment follows only an accepted request, and _resultado mirrors
                    ' the service result so Anular can show its failure message.
                    If enviarComprobante Then
                        If (Me.SentCompras.Anular(TextBox4.Tag, dtDetalle, dtCabecera, sucursal, EmpCodigo, TextBox3.Tag, UsuCodigo, moneda, TxtMoneda4.TxtMonedaBase, cotizacion1, cotizacion2, fecha, NroTimbrado)) Then
                            Call Mensaje("Comprobante anulado correctamente")
                            Call Limpiar()
                        Else
                            Call Mensaje("Comprobante no ha sido anulado")
                            Call Limpiar()
                        End If
                    End If

                    _resultado = enviarComprobante
                End If

            End If

        End If

    End Sub
#End Region


    ''' <summary>
    ''' Neither validation handler of the button does any work; the annulment runs only from the
    ''' Click handler.
    ''' </summary>
    Private Sub cmdAnular_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmdAnular.Validating

    End Sub

    Private Sub cmdAnular_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnular.Validated

    End Sub
End Class
End Namespace
