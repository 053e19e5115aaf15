' Drives the chief's preparation-order screen. It copies the current sale-detail and delivery rows
' into the line panels, and prepares, numbers, authorizes, saves and deletes preparation orders
' through sentOrdenPreparacion. EntregaTotal resets the form and calls ValidarComprobante, which
' proposes the next order number; Grabar checks and saves that number and then calls EntregaTotal
' again for the next order. Saving, cancelling and deleting set CargarDatos to True, so the next
' VerificarDatos replaces the shared dsRecorrer dataset that the four navigation methods move
' through. With Option Compare Text, the caption checks against "&Grabar" ignore letter case.
Option Compare Text
Imports System.Data.SqlTypes
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Math
Imports System.Drawing.Printing
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports Funcion.sentFuncion

Namespace stock
Partial Public Class OrdenPreparacionJefe
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Linea_1 is a 1-based position, so Linea_1 = 1 reads row 0 of detPrepararDetVentas; zero or a
    ''' value above the row count throws. The line panel is filled from that row, and then
    ''' CargarDetalleVenta runs.
    ''' </summary>
    Private Sub CargarLinea1()
        TextBox25.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("Codigo")
        TextBox25.Tag = detPrepararDetVentas.Rows(Linea_1 - 1)("CodProducto")
        TextBox24.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("Descripcion")
        ' The product tag must already be set because Producto_TotalEnt reads it here, together
        ' with the sale tag and the company code.
        TxtMoneda8.Text = sentOrdenPreparacion.Producto_TotalEnt(TextBox4.Tag, TextBox25.Tag, Principal.EmpCodigo)
        TxtMoneda7.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("CantidadVendida")
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda5.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("CantidadPreparada")
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda6.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("PendientePreparar")
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda14.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("CantidadEntregada")
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        TxtMoneda15.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("PendienteEntregar")
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
        TextBox23.Text = detPrepararDetVentas.Rows(Linea_1 - 1)("Deposito")
        CargarDetalleVenta()
    End Sub
    ''' <summary>
    ''' Linea_2 is also 1-based, here into DetEntregaVentas. The deposit code goes into the Tag and
    ''' its name into the Text of the same box.
    ''' </summary>
    Private Sub CargarLinea2()

        TextBox28.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CODPREPARADA")
        TextBox27.Tag = DetEntregaVentas.Rows(Linea_2 - 1)("CODDEPOSITO")
        TextBox27.Text = DetEntregaVentas.Rows(Linea_2 - 1)("DEPOSITO")
        TextBox34.Text = DetEntregaVentas.Rows(Linea_2 - 1)("NUMORPREPARACION")
        TextBox26.Text = DetEntregaVentas.Rows(Linea_2 - 1)("FECHAPREPARACION")
        TxtMoneda9.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CANTIDADVENDIDA")
        TxtMoneda17.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CANTIDADAPREPARARJEFE")
        TxtMoneda18.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CANTIDADPREPARADA")
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order: code, then quantity, then preparation point. The first
    ''' empty one shows a message and takes focus, and nothing is rebuilt.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
        ElseIf TxtMoneda13.Text = "" Then
            Mensaje("Ingrese la cantidad a Preparar.")
            TxtMoneda13.Focus()
        ElseIf TextBox32.Text = "" Then
            Mensaje("Debe ingresar el Punto de Preparación")
            TextBox32.Focus()
        Else
            ' The dataset and grid styles are rebuilt before the grid is rebound to the
            ' detPreparar table.
            MakeDataSet()
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("detPreparar")
            ' With no rows, the styles are removed and the grid is unbound so it shows nothing
            ' instead of an empty styled table.
            If detPreparar.Rows.Count = 0 Then
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

            limpiarDetalle()
        End If
    End Sub


    ''' <summary>
    ''' Frames the passed object with six line controls through late binding on its Location, Width
    ''' and Height. The frame rises 25 pixels above the object like a tab.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)

        ' Bringing each line to the front keeps it drawn over the framed control and its
        ' neighbours.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        ' Example for an object at (100, 50), 80 wide and 20 high: Linea1 runs down x=98 from y=25
        ' to y=70. Linea2 runs along y=69 from x=98 to x=182. Linea6 spans x=98 to x=162 at y=25.
        ' Linea5 drops from y=25 at x=162 to meet Linea4, which is 15 wide at y=48 starting at
        ' x=164.
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub
    ''' <summary>
    ''' Resets the form for a new order. Nuevo becomes True, the printer name is cleared and the
    ''' save caption is set to "&amp;Grabar", which both ValidarComprobante and Grabar test.
    ''' </summary>
    Private Sub EntregaTotal()
        limpiar()
        limpiarDetalle()
        ' The header date is filled only when empty, so a date already shown is kept.
        If TextBox5.Text = "" Then TextBox5.Text = funFecha()
        TextBox11.Text = 0
        TextBox13.Text = 0
        Dim DescComprobante As String = TextBox3.Text
        Nuevo = True
        Principal.nomImpresora = ""

        DeshabilitarBotones()

        TextBox3.ReadOnly = False
        TextBox4.ReadOnly = False
        Me.cmdGrabar.Text = "&Grabar"

        TextBox3.Enabled = True
        CheckBox1.Enabled = True

        ' Without an OPR voucher type the form is cancelled and the method returns before the
        ' order fields are shown.
        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "OPR", Principal.EmpCodigo) = True Then
            TextBox35.Text = "OPR"
            ' The voucher code is kept in two Tags; ValidarComprobante reads TextBox29.Tag, where
            ' 0 means "no voucher".
            TextBox29.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "OPR", Principal.EmpCodigo, True)
            TextBox35.Tag = TextBox29.Tag
            TextBox35.Enabled = False
        Else
            Cancelar()
            Mensaje("No existe el tipo de comprobante OPR (Orden de Preparción) previsto para este movimiento!")
            TextBox29.Tag = 0
            TextBox29.Text = ""
            Return
        End If

        Label48.Visible = True
        Label49.Visible = True
        Label51.Visible = True
        Label56.Visible = True
        Label57.Visible = True

        TextBox29.Visible = True
        TextBox35.Visible = True
        TextBox30.Visible = True
        TextBox32.Visible = True

        ' The order date must be set before ValidarComprobante because its duplicate check filters
        ' on this text.
        TextBox30.Text = funFecha()

        ValidarComprobante()

        TextBox6.Enabled = True
    End Sub
    ''' <summary>
    ''' Does nothing unless the save button is enabled.
    ''' </summary>
    Private Sub ValidarComprobante()
        If Me.cmdGrabar.Enabled = True Then
            If Not TextBox29.Tag = 0 Then
                Principal.nomImpresora = ""
                Try
                    ' Ultimo is asked for the last number of this voucher type, machine, company
                    ' and branch. Any exception from the call or the reading is caught without a
                    ' message, which leaves the number box as it was.
                    dr = sentdetpc.Ultimo(Val(TextBox29.Tag), Principal.IpMaquina2, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            If Me.cmdGrabar.Text = "&Grabar" Then
                                ' The proposed number is the stored last plus one, e.g. ultimo 41
                                ' gives 42. Only the "&Grabar" caption proposes a number.
                                numero = dr("ultimo") + 1
                                ' If order 42 already exists for the same date, branch and
                                ' company, the form is cancelled. The filter text ends at
                                ' "CODEMPRESA = " and the company code goes as the next argument.
                                If sentFuncion.Validar_NumCodigo("NUMORPREPARACION", "ORDENPREPARACION", "NUMORPREPARACION = " & numero & "  AND FECHAORPREPARACION = '" & TextBox30.Text.Replace("'", "''") & "' AND CODSUCURSAL = " & Principal.SucCodigo & "  AND CODEMPRESA = ", Principal.EmpCodigo) = True Then
                                    Mensaje("El número generado ya existe." & vbCrLf & "Verifique rango de comprobante.")
                                    Cancelar()
                                    Exit Sub
                                Else
                                    TextBox29.Text = numero
                                End If
                            End If
                            ' The printer name is read from each row, so with several rows the
                            ' last one wins.
                            Principal.nomImpresora = dr("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
                ' Runs after the reader is closed and uses the printer name just read.
                impresora()
                ' An empty number after the read means no range was found, so the voucher tag is
                ' reset to 0 and the form is cancelled.
                If RTrim(TextBox29.Text) = "" Then
                    Mensaje("El comprobante del movimiento no tiene un rango de numero asignado")
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Cancelar()
                Else
                    TextBox29.Enabled = False
                End If
            Else
                Mensaje("No existe tipo de comprobante")
                Cancelar()
            End If
        End If
    End Sub
    ''' <summary>
    ''' CLng throws when TextBox1 is not numeric. Any FACTURAAFECTADA row for the sale (Maximo above
    ''' 0) blocks the change.
    ''' </summary>
    Private Sub EntregaParcial()
        Dim VentaAfectada As Long
        VentaAfectada = CLng(TextBox1.Text)
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & VentaAfectada & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        Else
            Dim InvPer As New frmMensaje()
            InvPer.lblMensaje.Text = "Desea modificar el Comprobante"
            InvPer.ShowDialog()
            ' Only a Yes answer locks the code, description and quantity fields and switches the
            ' caption to "&Grabar"; the dialog is disposed either way.
            If InvPer.DialogResult = Windows.Forms.DialogResult.Yes Then

                DeshabilitarBotones()
                TextBox9.ReadOnly = True
                TextBox10.ReadOnly = True
                TxtMoneda3.ReadOnly = True
                Me.cmdGrabar.Text = "&Grabar"
            End If
            InvPer.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Saves after three checks in order: detail rows exist, the quantities to prepare do not sum
    ''' to zero, and the number is not yet used. Only then is access authorized.
    ''' </summary>
    Private Sub Grabar()
        Dim cont As Integer
        Dim Li As New TxtMoneda.TxtMoneda
        If detPreparar.Rows.Count = 0 Then ''puede ser 0 solo para entrega de mercaderias
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        Else
            Dim VentaCantidadMinima As Decimal = 0

            ' Example: CantidadApreparar values 0, 3 and 2 sum to 5, which passes. All zeros give
            ' 0, which is rejected.
            For cont = 0 To detPreparar.Rows.Count - 1
                VentaCantidadMinima = VentaCantidadMinima + detPreparar.Rows(cont)("CantidadApreparar")
            Next cont
            If VentaCantidadMinima = 0 Then
                Mensaje("No indicó la cantidad  a preparar, Verifique!!")
                Exit Sub
            ElseIf sentFuncion.Validar_NumCodigo("NUMORPREPARACION", "ORDENPREPARACION", "NUMORPREPARACION = '" & TextBox29.Text.Trim.Replace("'", "''") & "'  AND FECHAORPREPARACION = '" & TextBox30.Text.Replace("'", "''") & "' and CODSUCURSAL = " & Principal.SucCodigo & " and CODEMPRESA = ", Principal.EmpCodigo) = True Then
                Mensaje("El número de comprobante ya existe." & vbCrLf & "Verifique rango de comprobante.")
                Exit Sub
            Else
                ' Using disposes the access dialog on every exit, including the Exit Sub paths
                ' inside.
                Using Cir As New AccesoAutorizado
                Cir.ShowDialog()
                Dim resu1 As Long
                Dim resu3 As Integer
                Dim flete As Long

                ' The dialog's Tag being True means the credentials were accepted. The user in
                ' TextBox1.Tag must still be allowed the OrdenPreparacion menu option, where 0
                ' means denied.
                If Cir.Tag = True Then
                    Principal.ModuloCodigo = "OrdenPreparacion"
                    Dim registro As String
                    If sentFuncion.Entrar_OpciondeMenu(Cir.TextBox1.Tag, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
                        MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                        Exit Sub
                    Else
                        ' The authorizing user code is held here and passed to insertarJefe.
                        flete = Cir.TextBox1.Tag
                        If Me.cmdGrabar.Text = "&Grabar" Then
                            ' insertarJefe returns the saved order number; 0 is treated as a
                            ' failed save.
                            resu1 = sentOrdenPreparacion.insertarJefe(TextBox1.Text, Principal.EmpCodigo, Principal.SucCodigo, TextBox29.Tag, flete, TextBox30.Text, detPreparar, Principal.IpMaquina2, Nuevo, TextBox29.Text, RTrim(TextBox6.Text),
                                                                  TextBox32.Text.Trim, Val(TextBox32.Tag))
                            If resu1 = 0 Then
                                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                                Exit Sub
                            End If
                            CargarDatos = True
                            ' Reads the sale code of the order just saved, matched by company,
                            ' number and date.
                            resu3 = sentFuncion.ExecuteScalar("SELECT ISNULL(CODVENTA,0) FROM ORDENPREPARACION where CODEMPRESA= " & Principal.EmpCodigo & " AND   NUMORPREPARACION = " & resu1 & " AND CAST(FECHAORPREPARACION AS DATE)='" & TextBox30.Text.Trim.Replace("'", "''") & "'   ")

                            ' The Long number is converted to text, e.g. 42 becomes "42", so it is
                            ' not empty after a nonzero save.
                            registro = resu1
                            If registro <> "" Then
                                TextBox29.Text = registro
                                Dim MsjBox1 As New frmMensaje()

                                ' The message form is reshaped into a single "Ok" button with the
                                ' order number on the second label.
                                MsjBox1.cmdNo.Visible = False
                                MsjBox1.cmdSi.Location = New System.Drawing.Point(144, 104)
                                MsjBox1.lblmensaje2.Visible = True

                                MsjBox1.lblmensaje2.Text = "Orden  N°: " & registro

                                MsjBox1.cmdSi.Text = "Ok"
                                MsjBox1.ShowDialog()
                                If MsjBox1.DialogResult = Windows.Forms.DialogResult.Yes Then
                                    MsjBox1.Dispose()
                                    MsjBox1.cmdSi.Text = "Si"
                                End If
                                MsjBox1.lblmensaje2.Visible = False
                                MsjBox1.Dispose()

                                ' Printing comes before the number, date and point fields are
                                ' cleared.
                                ImprimirComprobante()

                                TextBox29.Text = ""
                                TextBox30.Text = ""
                                TextBox32.Text = ""
                                Label53.Text = ""

                                EntregaTotal()


                            End If
                        End If

                        ' Reached after both captions. Buttons come back, the sale fields lock,
                        ' and EntregaTotal prepares the next order.
                        HabilitarBotones()

                        TextBox3.ReadOnly = True
                        TextBox4.ReadOnly = True

                        EntregaTotal()

                        TextBox3.Focus()
                    End If
                Else 'si no puede grabar el registro
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                End If
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Drops all detail rows and locks every entry field. EstadoDetalle is set to 1 and CargarDatos
    ''' to True, so VerificarDatos reloads dsRecorrer at once.
    ''' </summary>
    Private Sub Cancelar()
        detPreparar.Clear()

        limpiar()
        limpiarDetalle()
        HabilitarBotones()

        TextBox3.ReadOnly = True
        TextBox4.ReadOnly = True
        TextBox5.ReadOnly = True

        TextBox9.ReadOnly = True
        TextBox29.ReadOnly = True
        TextBox30.ReadOnly = True
        TextBox32.ReadOnly = True

        TextBox35.ReadOnly = True
        TxtMoneda13.ReadOnly = True

        CheckBox1.Enabled = False

        TextBox29.Text = ""
        TextBox30.Text = ""
        TextBox32.Text = ""
        Label53.Text = ""

        CargarDatos = True
        EstadoDetalle = 1
        VerificarDatos()
    End Sub
    ''' <summary>
    ''' Acts only when RadioButton1 is checked. Val turns a non-numeric sale tag into 0.
    ''' </summary>
    Private Sub Eliminar()
        limpiarDetalle()
        limpiarDetalleEnt()
        GroupBox3.Visible = True
        If RadioButton1.Checked = True Then
            Dim InvPer As New frmMensaje()
            InvPer.lblMensaje.Text = "Desea eliminar las preparaciones de este comprobante,se borrará todo el historial"
            InvPer.ShowDialog()
            If InvPer.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' Deletes all preparations of the sale, passing 0 in the user position and the
                ' order number as the sixth argument.
                If sentOrdenPreparacion.Eliminar(Val(TextBox4.Tag), 0, 1, Principal.EmpCodigo, 0,
                                                 TextBox29.Text, "", Principal.SucCodigo) Then
                    Mensaje("Registro eliminado correctamente")
                    limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()

                    GroupBox3.Visible = False
                    Panel2.Visible = True
                    CargarDetalle()
                Else
                    RadioButton1.Checked = False
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            InvPer.Dispose()
        End If
    End Sub
    Private Sub EliminarSolo()
        limpiarDetalle()
        limpiarDetalleEnt()
        ' Refuses while the sale has any delivery whose voucher type has REMISION = 1.
        If sentFuncion.Maximo("CODVENTA", "VENTASENTREGA V JOIN TIPOCOMPROBANTE TP ON TP.CODCOMPROBANTE = V.CODCOMPROBANTE WHERE TP.REMISION = 1 AND CODVENTA = " & Val(TextBox4.Tag) & " ") > 0 Then
            Mensaje("Debe eliminar la entrega de mercaderias de esta venta")
            Exit Sub
        Else
            Dim InvPer As New frmMensaje()
            InvPer.lblMensaje.Text = "Desea eliminar esta Orden de Preparación."
            InvPer.ShowDialog()
            If InvPer.DialogResult = Windows.Forms.DialogResult.Yes Then

                ' Passes the current user code and the trimmed order number as the seventh
                ' argument.
                If sentOrdenPreparacion.Eliminar(Val(TextBox4.Tag), 0, 1, Principal.EmpCodigo, Principal.UsuCodigo, 0, TextBox29.Text.Trim, Principal.SucCodigo) Then
                    Mensaje("Registro eliminado correctamente")
                    limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                    CargarDetalle()
                Else
                    RadioButton1.Checked = False
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            InvPer.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Each move first sets EstadoDetalle to 0 and lets VerificarDatos reload pending data. Only
    ''' then does it set the position and rebind the controls.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The CurrencyManager keeps Position within 0 to Count-1, so moving past the last record
        ' leaves it on the last.
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        ' At the first record the position stays at 0.
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Example: with 10 records, Count()-1 gives position 9.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count() - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    ''' <summary>
    ''' Queries only when CargarDatos is True and then resets it, so later navigation reuses the
    ''' same dataset. The old dataset is cleared before it is replaced by the newly loaded one.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentOrdenPreparacion.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

End Class
End Namespace
