' Drives the save, edit, delete and record-navigation workflow of the preparation-order form for a
' sale. The navigation methods move the position in dsRecorrer and call AsignarDataBinds.
' AsignarDataBinds fetches the sale header into dsMoverVentas and binds it, adding the
' preparation-order fields when an order with that number exists, then calls CargarDetalle to fill
' the detail grids. Modificar decides from delivered and prepared quantities whether the loaded
' order may be edited, and switches cmdGrabar to its modify caption; Grabar reads that caption to
' choose between insert and modify. The CargarDatos flag makes VerificarDatos reload the
' navigation set after a save or delete. Option Compare Text makes the caption comparisons
' case-insensitive.
Option Compare Text
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports BD.Database
#End Region
Namespace stock
Partial Public Class OrdenPreparacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks whether to load preparations and, on Yes, scans every detail line of the sale to decide
    ''' whether the order may be edited. valor stays True only when each line is fully delivered,
    ''' and valor2 only when each line is fully prepared. Example: line A sold 5, delivered 5,
    ''' prepared 5 and line B sold 3, delivered 1, prepared 3 give valor False and valor2 True, so a
    ''' supervisor authorization is required before editing.
    ''' </summary>
    Private Sub Modificar()
        Dim CantPed As Integer
        Dim CantEnt As Decimal
        Dim msg As New frmMensaje
        Dim valor As Boolean = True
        Dim valor2 As Boolean = True
        Dim totalPedProd As Long = 0
        Dim totalPedProdEntPre As Long = 0
        Dim Numero As String = ""
        msg.lblMensaje.Text = "Desea cargar las  preparaciones"
        msg.ShowDialog()
        msg.lblMensaje.Focus()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Returns the highest order number that matches this sale and TextBox29 and has a
            ' positive summed quantity, or an empty string when there is none. Val turns the sale
            ' code into a number, and single quotes in the order number are doubled so it stays
            ' inside the SQL literal.
            Numero = sentFuncion.ExecuteScalar("select ISNULL(MAX(RTRIM(OPR.NUMORPREPARACION)),'')NUMORPREPARACION from ORDENPREPARACION OPR inner join VENTASDETALLE VD on VD.CODVENTA = OPR.CODVENTA and VD.CODPRODUCTO = OPR.CODPRODUCTO inner join PRODUCTOS P ON OPR.CODPRODUCTO = P.CODPRODUCTO WHERE OPR.CODVENTA = " & Val(TextBox1.Text) & " AND OPR.NUMORPREPARACION = '" & TextBox29.Text.Replace("'", "''") & "' HAVING ISNULL(SUM(OPR.CANTIDAD),0) > 0 ")
            ' dr is the same shared reader CargarDetalle uses; it is closed right after the loop,
            ' before Cancelar or any other call in the branches below runs.
            dr = sentOrdenPreparacion.drDetalleVentas(Val(TextBox1.Text))
            Do While dr.Read
                ' Each line adds one to totalPedProd or totalPedProdEntPre for the delivered
                ' check, and again for the prepared check, so every line is counted twice across
                ' the two totals.
                If dr.Item("CANTIDADVENTA") = dr.Item("CANTIDADENTREGA") Then
                    totalPedProd = totalPedProd + 1
                Else
                    totalPedProdEntPre = totalPedProdEntPre + 1
                    valor = False
                End If
                If dr.Item("CANTIDADVENTA") = dr.Item("CANTIDADPREPARADA") Then
                    totalPedProd = totalPedProd + 1
                Else
                    totalPedProdEntPre = totalPedProdEntPre + 1
                    valor2 = False
                End If
            Loop
            dr.Close()
            ' When the order is neither fully delivered nor fully prepared, editing opens without
            ' authorization and autorizarMod is left as it was.
            If valor = False And valor2 = False Then
                DeshabilitarBotones()
                TxtMoneda13.Enabled = True
                TxtMoneda13.ReadOnly = False
                cmdGrabar.Text = "&Grabar Mod."
            Else
                ' A fully delivered order cannot be changed. This check runs before the prepared
                ' one, so an order that is both fully delivered and fully prepared is rejected
                ' here.
                If valor = True Then
                    Mensaje("Este comprobante ya fue entregado en su totalidad")
                    Me.cmdGrabar.Enabled = False
                    Cancelar()
                    msg.Dispose()
                    Return
                End If
                ' Reached when every line is prepared but some line is not fully delivered;
                ' editing then needs a user entitled to ModificarCargaOrdenPreparacion.
                If valor2 = True Then
                    Dim dt As New AccesoAutorizado
                    dt.ShowDialog()
                    ModuloCodigo = "ModificarCargaOrdenPreparacion"
                    ' The authorizing user's code is read from the dialog's TextBox1.Tag before
                    ' the dialog is disposed.
                    Dim usuAutorizado As Object = dt.TextBox1.Tag
                    dt.Dispose()
                    ' A result of 0 denies the option; the order is then reported as prepared and
                    ' the form is reset.
                    If sentFuncion.Entrar_OpciondeMenu(usuAutorizado, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                        MsgBox("Acceso Denegado... Usted no puede MODIFICAR LA CARGA comuniquese con el administrador!!!", MsgBoxStyle.Critical, "Control de Acceso")
                        Mensaje("Este comprobante ya fue preparado")
                        Me.cmdGrabar.Enabled = False
                        Cancelar()
                        msg.Dispose()
                        Return
                    End If
                    ' The authorized user replaces UsuCodigo, and the autorizarMod value of 1 is
                    ' later passed to sentOrdenPreparacion.Modificar by Grabar.
                    UsuCodigo = usuAutorizado
                    DeshabilitarBotones()
                    TxtMoneda13.Enabled = True
                    TxtMoneda13.ReadOnly = False
                    cmdGrabar.Text = "&Grabar Mod."
                    autorizarMod = 1
                End If
            End If
        End If
        ' Also reached when the first question is not answered Yes, in which case nothing on the
        ' form changes.
        msg.Dispose()
        CheckBox1.Focus()
    End Sub
    ''' <summary>
    ''' Saves the detail in detPreparar after checking that the user entered in AccesoAutorizado may
    ''' use CargaOrdenPreparacion. The caption of cmdGrabar picks the operation: "&amp;Grabar"
    ''' inserts a new preparation order. Any other caption, such as the "&amp;Grabar Mod." set by
    ''' Modificar, modifies the existing order identified by TextBox4.Tag and TextBox29.
    ''' </summary>
    Private Sub Grabar()
        Dim CantPed As Integer
        Dim CantEnt As Decimal
        Dim TxtMoneda As New TxtMoneda.TxtMoneda
        Dim CodPendiente As Decimal
        Dim UsuCodigo As Long
        Dim CODUSUARIOJEFE As String
        ' An empty detail is rejected before any authorization is asked for.
        If detPreparar.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
        Else
            Dim acceso As New AccesoAutorizado
            acceso.ShowDialog()
            ' The dialog's Tag tells whether the credentials were accepted; only then is the menu
            ' permission checked.
            If acceso.Tag = True Then
                ModuloCodigo = "CargaOrdenPreparacion"
                If sentFuncion.Entrar_OpciondeMenu(acceso.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                    Return
                End If
                ' The local UsuCodigo declared above shadows the one Modificar assigns, so both
                ' insert and modify receive the user who authorized this save.
                UsuCodigo = acceso.TextBox1.Tag
                ' Option Compare Text makes this caption comparison case-insensitive.
                If cmdGrabar.Text = "&Grabar" Then
                    ' A False result returns with the form unchanged, so the user can try again.
                    If Not sentOrdenPreparacion.insertar(CLng(TextBox1.Text), EmpCodigo, SucCodigo, CInt(TextBox29.Tag), UsuCodigo, TextBox30.Text, detPreparar, IpMaquina, Nuevo, TextBox29.Text, RTrim(TextBox6.Text), TextBox32.Text.Trim(), Val(TextBox32.Tag)) Then
                        Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                        Return
                    Else
                        ' CargarDatos makes the next VerificarDatos reload the navigation set so
                        ' the new order appears. The caption is blanked before printing so it no
                        ' longer matches "&Grabar".
                        CargarDatos = True
                        Mensaje("Registro grabado correctamente")
                        cmdGrabar.Text = ""
                        ImprimirComprobante()
                        TextBox29.Text = ""
                        TextBox30.Text = ""
                        TextBox32.Text = ""
                        Label53.Text = ""
                    End If
                Else
                    ' The modify path returns on both outcomes, so only a successful insert
                    ' reaches the Cancelar and search below.
                    If Not sentOrdenPreparacion.Modificar(CLng(TextBox4.Tag), TextBox29.Text.Trim(), detPreparar, UsuCodigo, autorizarMod, EmpCodigo, SucCodigo) Then
                        MsgBox("El registro no se ha modificado, vuelva a intentarlo", MsgBoxStyle.Critical, "Carga de Orden")
                        Return
                    Else
                        MsgBox("Registro modificado correctamente", MsgBoxStyle.OkOnly, "Carga de Orden")
                        Cancelar()
                        Return
                    End If
                End If
                ' Resets the form and reruns the search after a successful insert.
                Cancelar()
                cmdBuscar_Click(Nothing, Nothing)
            Else
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to its idle state: empties detPreparar and the entry fields, re-enables the
    ''' buttons, makes the header and order fields read-only and reruns the search. Grabar and
    ''' Modificar rely on it to leave edit mode.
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
        TextBox29.Text = ""
        TextBox30.Text = ""
        TextBox32.Text = ""
        Label53.Text = ""
        cmdBuscar_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Deletes the preparation orders of the loaded sale, with their history, only when
    ''' RadioButton1 is checked and the user confirms. The sale code comes from TextBox4.Tag, which
    ''' is bound to CODVENTA, and the order number comes from TextBox29. GroupBox3 is shown first
    ''' and hidden again only after a successful delete.
    ''' </summary>
    Private Sub Eliminar()
        limpiarDetalle()
        limpiarDetalleEnt()
        GroupBox3.Visible = True
        If RadioButton1.Checked = True Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea eliminar las preparaciones de este comprobante,se borrará todo el historial"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' On success, the navigation set is reloaded through CargarDatos and
                ' VerificarDatos before the detail is rebuilt, so the grids show the sale as it is
                ' after the delete.
                If sentOrdenPreparacion.Eliminar(Val(TextBox4.Tag), 0, 1, EmpCodigo, 0, TextBox29.Text, "", SucCodigo) Then
                    Mensaje("Registro eliminado correctamente")
                    limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                    GroupBox3.Visible = False
                    Panel2.Visible = True
                    CargarDetalle()
                Else
                    ' Unchecking RadioButton1 means another attempt has to select the option
                    ' again.
                    Me.RadioButton1.Checked = False
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            msg.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Makes the same delete call with the same arguments as Eliminar, but without the RadioButton1
    ''' gate and without changing GroupBox3 or Panel2; a failure still unchecks RadioButton1.
    ''' </summary>
    Private Sub EliminarSolo()
        limpiarDetalle()
        limpiarDetalleEnt()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea eliminar esta Orden de Preparación."
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            If sentOrdenPreparacion.Eliminar(Val(TextBox4.Tag), 0, 1, EmpCodigo, 0, TextBox29.Text, "", SucCodigo) Then
                Mensaje("Registro eliminado correctamente")
                limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
                CargarDetalle()
            Else
                Me.RadioButton1.Checked = False
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        msg.Dispose()
    End Sub
    ''' <summary>
    ''' The four navigation methods share one pattern: reset EstadoDetalle, reload dsRecorrer if
    ''' CargarDatos is set, move the position of its Table, then rebind so AsignarDataBinds reads
    ''' the sale at the new row. VerificarDatos must run first because it can replace dsRecorrer
    ''' with a new DataSet.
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
        ' The CurrencyManager keeps Position between 0 and Count - 1. Siguiente on the last row or
        ' Anterior on the first therefore leaves the row unchanged, though the form is still
        ' rebound.
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 is the last row index; with 10 rows this sets Position to 9.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' Reloads dsRecorrer for the company only when CargarDatos is set and rebinds the form to the
    ''' new set. It then clears the flag so later navigation reuses the loaded set.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentOrdenPreparacion.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Shows the sale at the current row of dslocal. TextBox1 and TextBox29 are bound first because
    ''' the sale code and order number they receive select which description query fills
    ''' dsMoverVentas. They also decide whether the preparation-order fields are bound.
    ''' CargarDetalle at the end reads the same two boxes to fill the grids.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.CODVENTA"))
        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.NUMORPREPARACION"))
        ' The previous description set is released before it is replaced by a fresh query result.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' A sale that has any preparation order loads the description joined with order data;
        ' otherwise only the sale's own description is fetched.
        If sentFuncion.Validar_Tabla("CODVENTA", "ORDENPREPARACION", "CODVENTA", TextBox1.Text, EmpCodigo, True) > 0 Then
            dsMoverVentas = sentOrdenPreparacion.DsRecorrerDescripcion_OPR(TextBox1.Text.Trim, TextBox29.Text.Trim, EmpCodigo)
        Else
            dsMoverVentas = sentOrdenPreparacion.DsRecorrerDescripcion(CLng(Val(TextBox1.Text.Trim)), EmpCodigo)
        End If

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPROBANTEORDEN"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTEORDEN"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTEORDEN"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCORDEN"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCORDEN"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCORDEN"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.CLIENTE"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DIRECCION"))
        ' This second check narrows to the exact order number in TextBox29, doubling quotes so it
        ' stays inside the SQL literal. Only when that order exists are its type, code, date,
        ' branch and machine fields bound.
        If sentFuncion.Validar_Tabla("CODVENTA", "ORDENPREPARACION", "NUMORPREPARACION = '" & TextBox29.Text.Replace("'", "''") & "' AND CODVENTA", TextBox1.Text, EmpCodigo, True) > 0 Then
            TextBox35.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPROBANTEPREPARAR"))
            TextBox35.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTEPREPARAR"))
            TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODORPREPARACION"))
            Label57.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTEPREPARAR"))
            TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHAORDENPREPARAR"))
            TextBox32.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCPREPARAR"))
            TextBox32.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.IP"))
            Label53.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCRIPCIONPC"))

        End If
        ' DecimalMoneda and LimpiarDatabinds run after every binding is in place and before
        ' CargarDetalle reads TextBox1 and TextBox29.
        DecimalMoneda()
        LimpiarDatabinds()
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Loads a sale chosen by its code and binds only the sale header fields, leaving the order
    ''' fields untouched. CargarDetalle reads TextBox1 and TextBox29, which this overload does not
    ''' bind, so they must already hold the sale code and order number.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()

        dsMoverVentas = sentOrdenPreparacion.DsRecorrerDescripcion(parametro, EmpCodigo)
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPROBANTEORDEN"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTEORDEN"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTEORDEN"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCORDEN"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCORDEN"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCORDEN"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.CLIENTE"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DIRECCION"))
        DecimalMoneda()
        LimpiarDatabinds()
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Loads one specific preparation order of a sale, binding both the sale header and the order
    ''' fields from DsRecorrerDescripcion_OPR. It then rebuilds the detail and calls Modificar, so
    ''' opening an order found by search immediately asks whether to edit it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal codigoVenta As Long, ByVal numeroOrden As String)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()

        dsMoverVentas = sentOrdenPreparacion.DsRecorrerDescripcion_OPR(codigoVenta, numeroOrden, EmpCodigo)
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPROBANTEORDEN"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTEORDEN"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTEORDEN"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCORDEN"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCORDEN"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCORDEN"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.CLIENTE"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DIRECCION"))

        TextBox35.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPROBANTEPREPARAR"))
        TextBox35.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTEPREPARAR"))
        Label57.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTEPREPARAR"))
        ' Here TextBox29 takes NUMORDENPREPARAR, whereas AsignarDataBinds binds it to
        ' NUMORPREPARACION; CargarDetalle and Modificar then read the order number from this box.
        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMORDENPREPARAR"))

        TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHAORDENPREPARAR"))
        TextBox32.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCPREPARAR"))
        TextBox32.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.IP"))
        Label53.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCRIPCIONPC"))

        DecimalMoneda()
        LimpiarDatabinds()
        CargarDetalle()
        Modificar()
        CheckBox1.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds both detail grids for the sale in TextBox1 and the order in TextBox29. Each reader
    ''' row is written into the entry controls, MakeDataSet is called while they hold that row's
    ''' values, and limpiarDetalle then clears them.
    ''' </summary>
    Sub CargarDetalle()
        Dim acum1 As Decimal = 0
        Dim acum2 As Decimal = 0
        Dim acum3 As Decimal = 0

        limpiarDetalle()
        myDataSet = New DataSet
        ' When this order number exists for the sale, its recorded detail is read; otherwise the
        ' sale's own lines are read, as for a new order.
        If sentFuncion.Validar_Tabla("CODVENTA", "ORDENPREPARACION", "CODVENTA = " & Val(TextBox1.Text) & " AND NUMORPREPARACION", TextBox29.Text.Trim(), EmpCodigo, True) > 0 Then
            dr = sentOrdenPreparacion.drDetalleOrdenPreparacion(Val(TextBox1.Text), TextBox29.Text)
        Else
            dr = sentOrdenPreparacion.drDetalleVentas(Val(TextBox1.Text))
        End If
        MakeTable()
        MakeTableDetVenta()
        Try
            Do While dr.Read
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = dr.Item("CODPREPARADA")
                Dim CodProducto As String = ""
                CodProducto = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda4.Text = dr.Item("CANTIDADENTREGA")
                TxtMoneda2.Text = dr.Item("PENDIENTEENTREGAR")
                TxtMoneda11.Text = dr.Item("CANTIDADAPREPARARJEFE")
                TxtMoneda12.Text = dr.Item("PENDIENTEPREPARAR")
                TxtMoneda19.Text = dr.Item("CANTIDADPREPARADA")
                ' CheckBox1 is checked only when nothing is left to deliver on the line: a pending
                ' amount of 0 checks it, and a pending amount of 2 clears it.
                If TxtMoneda2.Text <> 0 Then
                    CheckBox1.Checked = False
                Else
                    CheckBox1.Checked = True

                End If

                ' Both branches leave TxtMoneda13 at zero, so every row starts with no quantity
                ' entered, whichever caption the save button has.
                If cmdGrabar.Enabled = True And cmdGrabar.Text = "&Grabar" Then
                    TxtMoneda13.Text = "0"
                Else
                    TxtMoneda13.Text = "0"
                    TxtMoneda13.Text = 0
                End If
                ' These three values go into variables outside this method rather than into
                ' controls, so after the loop they hold the last row's values.
                CODUSUARIOJEFE = dr.Item("CODUSUARIOJEFE")
                CODUSUARIODEP = dr.Item("CODUSUARIODEP")
                ULCANTIDAD = dr.Item("ULCANTIDAD")
                ' Each amount box gets TextoSQL with its own text before MakeDataSet is called for
                ' the row.
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda12.TextoSQL(TxtMoneda12.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)


                ' After the last row, limpiarDetalle leaves the entry controls empty.
                MakeDataSet()
                limpiarDetalle()
            Loop
        Finally
            ' The Finally block closes the shared reader and builds the grid styles even when a
            ' row fails to read. That exception still reaches the caller, because the outer Try
            ' has no Catch.
            dr.Close()
            MakeDataStyle()
            MakeDataStyleDetVentas()
            Try
                ' A grid is bound only when its table has rows; an empty table clears the grid's
                ' styles and data source instead. Errors while binding are only shown in a message
                ' box.
                If detPreparar.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detPreparar")
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                If detPrepararDetVentas.Rows.Count <> 0 Then
                    dgDetVentas.DataSource = myDataSet.tables("detPrepararDetVentas")
                Else
                    dgDetVentas.TableStyles.Clear()
                    dgDetVentas.DataSource = Nothing
                End If
            Catch en As Exception
                MsgBox(en.ToString)
            End Try
        End Try
    End Sub
End Class
End Namespace
