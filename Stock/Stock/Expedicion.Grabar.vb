' Manages one dispatch voucher and its detail lines on the form: starting a new one, editing,
' validating and saving, cancelling, deleting, browsing and searching. Nuevo clears the form,
' loads branch, voucher type, currency and settings, and sets which fields can be edited. Grabar
' checks the header and detail, then inserts or modifies through sentExpedicion, prints, and calls
' Nuevo again. The caption of cmdGrabar works as the mode flag: "&Grabar" means insert and
' "&Grabar Mod." means modify. CargarDatos marks the dtCodigo list as stale, so VerificarDatos
' reloads it before the next navigation.
Imports System.Windows.Forms.CurrencyManager
Imports System.Data.SqlClient
Imports System.Math
Namespace Stock
Partial Public Class Expedicion
    Inherits System.Windows.Forms.Form
    Sub CotizacionMonedaProducto()
        Dim div As New DataSet
        ' The binding is used only to copy Cotizacion1Venta from the first returned row into the
        ' box, for the currency in TextBox10.Tag on the form's date; clearing it at once detaches
        ' the box, so later edits never write back into the DataSet.
        div = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", div, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Sub DecimalMoneda()
        ' A DECIMALES value of 0 for the currency whose NUMMONEDA matches TextBox6 means whole
        ' amounts; any other value means CANDECIMALESIMPORTE places. canDecimales keeps the choice
        ' for other code to use.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda32.TxtMonedaDecimales = canDecimales
    End Sub
    Sub DecimalCotizacion()
        ' The company-wide DecimalPrincipal setting alone decides the precision of the three
        ' exchange-rate boxes, whatever currency is chosen.
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda15.TxtMonedaDecimales = 0
        End If
    End Sub
    Sub DecimalProducto()
        ' Product quantity and price boxes always keep five decimals, whatever the currency.
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda31.TxtMonedaDecimales = 5
    End Sub
    Sub DecimalPrecio(ByVal moneda As Long)
        ' Unlike DecimalMoneda, this looks the currency up by CODMONEDA (its code), not by its
        ' displayed number.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = 0
            txtPrecio.TxtMonedaDecimales = 0
        Else
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    Private Sub IvaPredeterminado()
        Try
            Dim DivaPre As New DataSet
            Dim OrdenIva As New DataTable
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ' Gets the default IVA code ordered by PRIORIDAD; the code bound into TextBox12 then
            ' selects the IVA row whose percentage and coefficient are copied below.
            DivaPre = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", DivaPre, "Table.CODIVA"))
            ' Val turns an empty TextBox12 into 0, so a missing default becomes a lookup for code
            ' 0 instead of a conversion error.
            OrdenIva = sentIva.DsRecorrerDescripcion(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", OrdenIva, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", OrdenIva, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs even after an exception, so an empty percentage box always gives the warning
            ' that no default IVA exists.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno", WinPopup1)
            End If
        End Try
    End Sub
    Private Sub OrdenPrioridad()
        Try
            Dim OrdenPri As New DataTable
            OrdenPri = sentExpedicion.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            ' Only the first row, the highest in priority order, is used; an empty table throws
            ' here and the empty Catch swallows it, leaving the check in Finally to report it.
            TextBox14.Tag = OrdenPri.Rows(0).Item("CODPRIORIDAD")
        Catch
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", WinPopup1)
            End If
        End Try
    End Sub
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        ' Up to 30 days is one due date, with frecuencia equal to the days and no cuotas; for
        ' example 20 days gives frecuencia 20 and 0 cuotas.
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            ' A multiple of 30 becomes monthly cuotas, for example 90 days gives frecuencia 30 and
            ' 3 cuotas; when the quotient is not whole, the full span becomes the frecuencia with
            ' 0 cuotas.
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
    End Sub
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        TextBox17.Tag = SucCodigo
        TextBox17.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label31.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox3.Text = "EXP"
        ' The voucher type is fixed to "EXP", and its internal code is kept in the Tag for the
        ' insert call.
        TextBox3.Tag = funcion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        HabilitarPaneles()
        Me.cmdGrabar.Text = "&Grabar"
        ConfiguracionVenta()
        ' MODIFICAPRECIO, CALCIVA and CALCDESC are read after ConfiguracionVenta runs, so they
        ' decide price editing, the default IVA load and discount editing.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        If CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If
        OrdenPrioridad()
        ' Both vale-type boxes start unchecked, so Grabar refuses to save until the user picks
        ' one.
        Me.CheckBox3.Checked = False
        Me.CheckBox4.Checked = False
        TextBox3.Focus()
    End Sub
    Private Sub Modificar()
        DeshabilitarBotones()
        TextBox2.Focus()
        ' This caption switches Grabar to the modify path.
        Me.cmdGrabar.Text = "&Grabar Mod."
    End Sub
    Private Sub Grabar()
        Dim exCre As Integer
        ' If both boxes are checked, CheckBox3 wins and TipoVale becomes 0.
        If Me.CheckBox3.Checked = False And Me.CheckBox4.Checked = False Then
            Mensaje("Debe ingresar eL TIPO de VALE", WinPopup1)
            Me.GroupBox1.Focus()
            Exit Sub
        Else
            If Me.CheckBox3.Checked = True Then
                TipoVale = 0
            ElseIf Me.CheckBox4.Checked = True Then
                TipoVale = 1
            End If
        End If
        ' Each check shows a message, moves focus to the field at fault and leaves without saving,
        ' so the first missing field is reported first.
        If TextBox5.Text = "" Then
            Mensaje("Ingrese un Nro. de Ticket", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If
        If IsDate(Fecha1.FechaCadena) = False Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Cliente", Nothing)
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If TextBox7.Text.Length = 0 Then
            Mensaje("Ingrese un Vendedor", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        If detExpedicion.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If CONTROLLIMITE = 1 Then
            ' The total in TxtMoneda12 times the TxtMoneda1 rate is compared with the client's
            ' limit; for example 100 at a rate of 7 gives 700, which blocks the save against a
            ' limit of 500.
            If LimiteCredito < (CDec(TxtMoneda12.Text) * CDec(TxtMoneda1.Text)) Then
                MsgBox("El Total de Expedicion supera el Límite de Crédito del Cliente" & vbCrLf & _
               "Consulte con el Administrador", MsgBoxStyle.Critical, "Venta")
                Me.cmdGrabar.Focus()
                Exit Sub
            End If
        End If
       
        ' RadioButton1 (contado, as VerificaContadoCredito treats it) gives exCre 0; any other
        ' choice gives 1.
        If RadioButton1.Checked = True Then
            exCre = 0
        Else
            exCre = 1
        End If
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' The insert receives the detail table detExpedicion and returns the new record code
            ' into TextBox1; "0" means the save failed.
            TextBox1.Text = sentExpedicion.Insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Me.Sucursal, _
            TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, _
            TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, _
            TxtMoneda17.TxtMonedaBase, TextBox7.Tag, 0, TextBox11.Text, detExpedicion, exCre, TextBox18.Text, _
            IpMaquina, TxtMoneda10.Tag, CodTurno, NumCaja, TextBox5.Text.Trim, numapertura, TipoVale)
            If TextBox1.Text = "0" Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                Mensaje("Registro grabado correctamente", WinPopup1)
            End If
        ElseIf Me.cmdGrabar.Text = "&Grabar Mod." Then
            ' The modify call sends the existing code from TextBox1 and neither the detail table
            ' nor the totals, so it updates header fields only.
            TextBox1.Text = sentExpedicion.Modificar(TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Me.Sucursal, _
            TextBox2.Tag, TextBox3.Tag, TextBox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, _
            TxtMoneda2.TxtMonedaBase, TxtMoneda8.Tag, _
            IpMaquina, TextBox5.Text, TextBox1.Text, numapertura, TipoVale)
            If TextBox1.Text = "0" Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                Mensaje("Registro modificado correctamente", WinPopup1)
            End If
        End If
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' Marks the list stale so the next navigation reloads dtCodigo and includes the saved
        ' record.
        CargarDatos = True
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        ' After an insert, the new record is loaded by code before printing; after a modify, only
        ' the caption goes back to insert mode. Both then print and start a new blank voucher.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox1.Text)
        End If
        Imprimir()
        Nuevo()
    End Sub
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Expedicion") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            CargarDatos = True
            ' Cancelling an edit keeps the shown record and clears the detail-line edit state; the
            ' unselect may fail when no grid row is current, and that failure is ignored.
            If Me.cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"
                Linea = 0
                EstadoDetalle = 0
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception
                End Try
            Else
                ' Cancelling a new voucher clears everything and reloads the list, because
                ' CargarDatos was just set.
                limpiar()
                limpiarDetalle()
                VerificarDatos()
            End If
        End If
    End Sub
    Private Sub Eliminar()
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        ' An ESTADO of 1 means the voucher is anulado, and a link in VENTASExpedicion means a sale
        ' already uses it; either one blocks deletion.
        If funcion.Validar_Tabla("ESTADO", "Expedicion", "CODExpedicion", Val(TextBox1.Text), EmpCodigo) = 1 Then
            Mensaje("Este Expedicion está anulado y no se puede eliminar", WinPopup1)
            Exit Sub
        End If
        If funcion.Validar_Tabla_Sin_Empresa("CODVENTA", "VENTASExpedicion", "CODExpedicion", TextBox1.Text) > 0 Then
            Mensaje("Este Expedicion no se puede eliminar por que pertenece a una Venta", WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Expedicion") = MsgBoxResult.Yes Then
            ' The delete receives the detail table and the header totals and returns True on
            ' success; the form is cleared only then.
            If sentExpedicion.Eliminar(Val(TextBox1.Text), TextBox17.Tag, detExpedicion, EmpCodigo, TextBox6.Tag, _
            TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox4.Text, TextBox3.Tag, UsuCodigo, Fecha1.FechaCadena, _
            TxtMoneda12.TxtMonedaBase, TextBox2.Tag) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
            Me.cmdNuevo.Focus()
        End If
    End Sub
    Public Sub Primero()
        VerificarDatos()
        ' VerificarDatos runs first so each move works on a fresh dtCodigo when one is due; the
        ' CurrencyManager keeps Position inside the rows, so Siguiente on the last row stays
        ' there.
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Public Sub Buscar()
        ' The search lists each voucher as type, number and client name, with date, ticket,
        ' DIRENVIO and turno columns; the LEFT JOIN keeps vouchers that have no turno.
        MdBuscador.Buscar_Tabla("Expedicion PV INNER JOIN TIPOCOMPROBANTE T ON PV.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL ON PV.CODCLIENTE = CL.CODCLIENTE LEFT OUTER JOIN TURNO TU ON TU.CODTURNO = PV.CODTURNO ", _
        "RTRIM(T.NUMTIPOCOMPRO) + ' ' + " & _
        "RTRIM(PV.NUMExpedicion) + ' - ' + " & _
        "LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))", _
        "PV.CODExpedicion", "RTRIM(PV.NROTICKET)", "Buscar Expedicion", "PV.CODEMPRESA =", "", "", _
        "CONVERT(VARCHAR(10), PV.FECHAExpedicion, 103)", "Fecha", "PV.NROTICKET", "Nro. Ticket", "PV.DIRENVIO", "Orden", "TU.DESTURNO", "Turno", "")
        ' Campo_clave_tablas holds the picked code, and 0 means the search was closed without a
        ' choice.
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub
    Public Sub VerificarDatos()
        ' Reloads the list only when it is flagged stale, then clears the flag so repeated
        ' navigation does not query again.
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentExpedicion.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub VerificaContadoCredito()
        ' A client that matches the VENTASCONFIG client cannot get cuotas, so the form is forced
        ' to contado without asking.
        If funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, EmpCodigo) > 0 Then
            Mensaje("No puede generar cuotas para el cliente salon", Nothing)
            Me.RadioButton1.Checked = True
            Me.cmdGrabar.Focus()
            Exit Sub
        End If
        If MsgBox("¿Desea Grabar el Expedicion Contado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Expedicion") = MsgBoxResult.Yes Then
            Me.RadioButton1.Checked = True
        Else
            Me.RadioButton2.Checked = True
        End If
        Me.cmdGrabar.Focus()
    End Sub
End Class
End Namespace
