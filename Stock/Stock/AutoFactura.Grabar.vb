' Saves, cancels, deletes and browses purchase receipts on this form. Grabar checks the header,
' the payment mode and the detail rows. It then inserts through sentCompras.insertarAutoFactura or
' updates through sentCompras.Modificar, depending on the caption of cmdGrabar, and resets the
' form. The navigation routines move the position in the "Table" of dsRecorrer, and
' AsignarDataBinds reloads the selected receipt into dsMoverCompras and binds its columns to the
' controls. CargaFacturaPagar rebuilds the installment grid, and its row count in cuentacuota
' decides which payment radio button is checked.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Security.Cryptography.X509Certificates

Namespace Stock
Partial Public Class AutoFactura
    Inherits System.Windows.Forms.Form

#Region "Funciones"

    ''' <summary>
    ''' Each failed check shows a message, usually focuses the control to correct and exits before
    ''' anything is written, so the order of the checks decides which error the user sees first. A
    ''' Tag of 0 on TextBox2 or TextBox6 means no provider or currency was picked, since
    ''' AsignarDataBinds stores the codes in Tag.
    ''' </summary>
    Private Sub Grabar()

        'Verifica que el registro tenga Proveedor correspondiente
        If TextBox2.Tag = 0 Then
            Mensaje("No ha seleccionado un Proveedor")
            TextBox2.Focus()
            Exit Sub
        End If

        'Verifica que la Venta tenga moneda
        If TextBox6.Tag = 0 Then
            Mensaje("No ha seleccionado una moneda para este Comprobante")
            TextBox6.Focus()
            Exit Sub
        End If

        'Verifica que la Venta tenga completa las cotizaciones
        If TxtMoneda1.Text = "" Then
            Mensaje("No ha cargado una Cotización1")
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("No ha cargado una Cotización2")
            TxtMoneda2.Focus()
            Exit Sub
        End If

        'Verifica que el registro posea detalle
        Dim registro As Integer = detCompra.Rows.Count
        ' An empty detCompra stops the save, and the message quotes the receipt number from
        ' TextBox4.
        If registro = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If


        'Verifica que el registro posea condicion de venta
        If RadioButton1.Checked = False Then
            ' The nested test fires only when neither payment option is checked; focus goes to
            ' RadioButton1.
            If RadioButton2.Checked = False Then
                Mensaje("Ingrese la forma de pago del Comprobante")
                RadioButton1.Focus()
                Exit Sub
            End If
        End If
        ' MakeTotalesPaganzas runs right before TxtMoneda14 is compared with TxtMoneda12, the
        ' field AsignarDataBinds binds to TOTALCOMPRA. With 1000.00 in both the save goes on; with
        ' 900.00 against 1000.00 it stops, sets CargarFormaPago to 3 and focuses RadioButton2.
        ' CDec throws if either text is not numeric.
        If RadioButton2.Checked = True Then
            MakeTotalesPaganzas()
            If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
                Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                CargarFormaPago = 3
                RadioButton2.Focus()
                Exit Sub
            End If
        Else
            ' For cash payment the installment table and grid style are rebuilt and DgCuotas gets
            ' a new DataSet, so installments from an earlier credit receipt are no longer shown.
            MakeTableFpago()
            MakeDataStylePaganza()
            myDataSet2 = New DataSet("detPaganza")
            DgCuotas.DataSource = myDataSet2.tables("detPaganza")
        End If

        'Comienza a grabar
        Dim errorGrabar As Integer = 0
        If RadioButton2.Checked = True Then
        End If
        If errorGrabar <> 0 Then Exit Sub

        Dim sc As Integer

        If RadioButton1.Checked = True Then
            sc = 0
        ElseIf RadioButton2.Checked = True Then
            sc = 1
        End If
        ' Each currency box is passed its own text through TextoText before the calls below read
        ' the TxtMonedaBase values.
        TxtMoneda1.TextoText(TxtMoneda1.Text)
        TxtMoneda2.TextoText(TxtMoneda2.Text)
        TxtMoneda3.TextoText(TxtMoneda3.Text)
        TxtMoneda4.TextoText(TxtMoneda4.Text)
        TxtMoneda5.TextoText(TxtMoneda5.Text)
        TxtMoneda6.TextoText(TxtMoneda6.Text)
        TxtMoneda7.TextoText(TxtMoneda7.Text)
        TxtMoneda8.TextoText(TxtMoneda8.Text)
        TxtMoneda9.TextoText(TxtMoneda9.Text)
        TxtMoneda10.TextoText(TxtMoneda10.Text)
        TxtMoneda11.TextoText(TxtMoneda11.Text)
        TxtMoneda12.TextoText(TxtMoneda12.Text)
        TxtMoneda13.TextoText(TxtMoneda13.Text)
        TxtMoneda14.TextoText(TxtMoneda14.Text)
        ' The caption of cmdGrabar picks the mode: "&Grabar" inserts and "&GrabarMod." updates.
        ' Any other caption skips both blocks but still reaches the reset at the end.
        If Me.cmdGrabar.Text = "&Grabar" Then

            ' This guard must come before the Substring calls below, which throw
            ' ArgumentOutOfRangeException on shorter text.
            If TextBox4.Text.Trim.Length < 6 Then
                Mensaje("El número de comprobante debe tener al menos seis caracteres")
                TextBox4.Focus()
                Exit Sub
            End If

            ' TextBox4 needs at least six characters. For "123456…" the two parts are "123" (first
            ' three) and "456" (next three). Both parts are cut after Trim, so leading spaces do
            ' not shift them apart. CDate throws if the date text or
            ' fechavalidez is not a valid date.
            TextBox1.Text = sentCompras.insertarAutoFactura(1, TextBox6.Tag, UsuCodigo, EmpCodigo, SucCodigo, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TextBox7.Tag, detCompra, detPaganza, IpMaquina, nro_concepto, fecha_conceto, des_constancia, nro_control, TextBox4.Text.Trim.Substring(3, 3), 0, TextBox4.Text.Trim.Substring(0, 3), txtSucursalCob.Tag, CDate(fechavalidez), serie)
            ' The value returned by insertarAutoFactura is written into TextBox1 and used as the
            ' new receipt code, and zero means nothing was stored. CDbl throws if the returned
            ' text is not numeric.
            If CDbl(TextBox1.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If

            ' AUTOFACTURA

            If ao = False Then

                ' The flag ao picks what follows a stored insert. When False, the receipt is
                ' printed with ImprimirComprobante. When True, EnviarAutofacturalectronica gets
                ' the new code, which Val turns from text into a number.
                ImprimirComprobante()

            Else

                EnviarAutofacturalectronica(Val(TextBox1.Text))

            End If

            Mensaje("Registro grabado correctamente")

        End If

        If Me.cmdGrabar.Text = "&GrabarMod." Then

            ' Modificar gets the code already in TextBox1 and RadioButton1.Checked as the cash
            ' flag, and none of the insert's extra fields such as IpMaquina, the number parts or
            ' serie. A False result exits before the reset, so the entered data stays on screen
            ' for another try.
            If sentCompras.Modificar(TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, SucCodigo, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TextBox7.Tag, detCompra, detPaganza, RadioButton1.Checked) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            Else
                Mensaje("Registro modificado correctamente")
            End If

            ' With the caption blank, a later call to Grabar matches neither mode until the
            ' caption is set again.
            Me.cmdGrabar.Text = ""

        End If
        ' This reset runs after both modes, except when the save fails.
        detCompra.Clear()
        limpiarDetalle()
        limpiar()
        HabilitarBotones()
        Me.cmdNuevo.Select()

        ' PERMISOS runs after HabilitarBotones, so for any control both touch, its settings are
        ' what remain.
        PERMISOS()

    End Sub

    ''' <summary>
    ''' Uses the same reset sequence that ends a successful Grabar, so detail lines that were not
    ''' saved are dropped. Unlike Grabar, focus is not moved to cmdNuevo.
    ''' </summary>
    Private Sub Cancelar()
        detCompra.Clear()
        limpiarDetalle()
        limpiar()
        HabilitarBotones()
        PERMISOS()
    End Sub

    Private Sub Eliminar()
        ' The implicit conversion to Long throws InvalidCastException on empty or non-numeric
        ' text. Because codpago is a Long, only digits reach the WHERE text below.
        Dim codpago As Long = Me.TextBox1.Text
        Dim ctrlreg As Double
        ' For code 1520 the second argument becomes "FACTURAPAGOAFECTADA WHERE CODCOMPRA = 1520 ".
        ' Any result above zero is taken as an applied payment and blocks the delete.
        ctrlreg = sentFuncion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & codpago & " ")

        If ctrlreg > 0 Then
            Mensaje("Esta compra no se puede eliminar porque ya tiene pagos aplicados")
        Else
            ' Only a Yes answer deletes. The dialog is disposed after any answer.
            Dim meg As New frmMensaje
            meg.lblMensaje.Text = "Desea eliminar el Comprobante"
            meg.ShowDialog()
            If meg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentCompras.eliminar(Me.TextBox1.Text, SucCodigo, detCompra, detPaganza) Then
                    Mensaje("Registro eliminado correctamente")
                    ' Setting CargarDatos makes the next VerificarDatos reload dsRecorrer, so the
                    ' deleted receipt no longer turns up when browsing.
                    CargarDatos = True
                    limpiar()
                    limpiarDetalle()
                    Me.cmdNuevo.Select()

                    ' The detail grid is given a fresh table and style, so lines of the deleted
                    ' receipt are no longer shown.
                    MakeTable()
                    MakeDataStyle()
                    myDataSet = New DataSet("detCompra")
                    dgDetalle.DataSource = myDataSet.tables("detCompra")
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            meg.Dispose()


        End If

    End Sub

    ''' <summary>
    ''' Each navigation routine follows the same order. It resets EstadoDetalle, lets VerificarDatos
    ''' reload the list if flagged, moves the position, rebinds the controls, and loads the detail
    ''' only when a code was bound.
    ''' </summary>
    Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        ' The CurrencyManager keeps Position within the list, so moving past either end leaves the
        ' position at the first or last row.
        Me.BindingContext.Item(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)

        ' With no rows, TextBox1 stays empty and CargarDetalle is skipped.
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If

    End Sub

    Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' With 5 rows at position 4, adding 1 leaves the position at 4, so the last receipt is
        ' simply loaded again.
        Me.BindingContext.Item(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)

        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If

    End Sub

    Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        ' At position 0, subtracting 1 leaves the position at 0.
        Me.BindingContext.Item(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)

        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If

    End Sub

    Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' With 12 rows the target is 11. An empty list gives -1.
        Me.BindingContext.Item(dsRecorrer, "Table").Position = Me.BindingContext.Item(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)

        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If

    End Sub

    ''' <summary>
    ''' The list is queried only while CargarDatos is True, and the flag is cleared afterwards, so
    ''' later moves reuse dsRecorrer until a delete sets it again. The flag ao chooses the
    ''' auto-invoice query or the general one.
    ''' </summary>
    Sub VerificarDatos()

        If CargarDatos = True Then
            dsRecorrer.Clear()
            If ao Then
                dsRecorrer = sentCompras.DsRecorrerCodigoAutoFactura(EmpCodigo)

            Else

                dsRecorrer = sentCompras.DsRecorrerCodigo(EmpCodigo)

            End If

            dgDetalle.DataSource = dsRecorrer
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If


    End Sub

    ''' <summary>
    ''' Every binding is cleared before new ones are added, because WinForms throws
    ''' ArgumentException when the same property is bound twice. Only TextBox1 is bound to the
    ''' browse list. The other fields come from a second query for that code, loaded into
    ''' dsMoverCompras.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)

        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TxtMoneda7.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()
        Me.TxtMoneda10.DataBindings.Clear()
        Me.TxtMoneda11.DataBindings.Clear()
        Me.TxtMoneda12.DataBindings.Clear()
        Me.Label19.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label21.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.Label30.DataBindings.Clear()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.CheckBox1.DataBindings.Clear()
        Me.txtSucursalCob.DataBindings.Clear()
        Me.lblSucursalCob.DataBindings.Clear()

        Me.TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODCOMPRA"))

        ' When the current row gives no code, the other controls stay unbound and keep whatever
        ' text they had.
        If TextBox1.Text.Length > 0 Then
            dsMoverCompras.Dispose()
            dsMoverCompras.Clear()
            If ao Then
                dsMoverCompras = sentCompras.DsRecorrerDescripcionAutoFactura(Val(TextBox1.Text.Trim), EmpCodigo)

            Else
                dsMoverCompras = sentCompras.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
            End If


            ' Text shows the visible number and Tag keeps the internal code. Grabar and the insert
            ' read these Tag values.
            Me.TextBox2.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMPROVEEDOR"))
            Me.TextBox2.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODPROVEEDOR"))
            Me.Label19.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NOMBREPROVEEDOR"))

            Me.TextBox8.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMSUCURSAL"))
            Me.TextBox8.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODSUCURSAL"))
            Me.Label30.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESSUCURSAL"))

            Me.TextBox3.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMTIPOCOMPRO"))
            Me.TextBox3.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCOMPROBANTE"))
            Me.Label20.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESCOMPROBANTE"))
            Me.TextBox4.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMCOMPRA"))
            Me.TextBox5.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.FECHACOMPRA"))
            Me.TextBox6.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODMONEDA"))
            Me.Label21.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESMONEDA"))
            Me.TextBox7.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMRESPONSABLE"))
            Me.Label29.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESRESPONSABLE"))
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.COTIZACION1"))
            Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.COTIZACION2"))
            Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALEXENTA"))
            Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALGRAVADA"))
            Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALDESCUENTO"))
            Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALIVA"))
            Me.TxtMoneda12.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALCOMPRA"))
            Me.CheckBox1.DataBindings.Add(New Binding("Checked", dsMoverCompras, "Table.ANULADO"))
            txtSucursalCob.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODSUCURSALCOB"))
            txtSucursalCob.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMSUCURSALCOB"))
            lblSucursalCob.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESSUCURSALCOB"))
            ' The quote bindings are dropped right after loading, keeping the values just read
            ' while detaching both boxes from dsMoverCompras before TextoText is applied.
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            Me.TxtMoneda1.TextoText(TxtMoneda1.Text)
            Me.TxtMoneda2.TextoText(TxtMoneda2.Text)
            ' These totals are read from the freshly bound text. CDec throws if a column comes
            ' back empty.
            totaldescuento = CDec(TxtMoneda10.Text)
            totaliva = CDec(TxtMoneda11.Text)
            totalfactura = CDec(TxtMoneda12.Text)

            ' The date shown is replaced with the result of funFecha after binding, so TextBox5
            ' does not keep the stored FECHACOMPRA text.
            TextBox5.Text = funFecha()


            ' cuentacuota must be zeroed first, because CargaFacturaPagar only adds to it. Any
            ' installment found marks the receipt as credit.
            cuentacuota = 0
            CargaFacturaPagar()
            If cuentacuota > 0 Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False
                MakeTableFpago()
                MakeDataStylePaganza()
                myDataSet2 = New DataSet("detPaganza")
                DgCuotas.DataSource = myDataSet2.tables("detPaganza")
            End If

            decimalmoneda()

        End If

    End Sub

    ''' <summary>
    ''' Loads a receipt by a given code instead of by the position in dsRecorrer, and leaves
    ''' TextBox1 unbound. Unlike AsignarDataBinds, it detaches all currency boxes and the
    ''' collection-branch controls after reading.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)


        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()

        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda7.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()
        Me.TxtMoneda10.DataBindings.Clear()
        Me.TxtMoneda11.DataBindings.Clear()
        Me.TxtMoneda12.DataBindings.Clear()
        Me.Label19.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label21.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.Label30.DataBindings.Clear()
        Me.CheckBox1.DataBindings.Clear()
        Me.txtSucursalCob.DataBindings.Clear()
        Me.lblSucursalCob.DataBindings.Clear()
        dsMoverCompras.Dispose()
        dsMoverCompras.Clear()
        If ao Then
            ' Val receives the Long code and returns it as a Double for the query call.
            dsMoverCompras = sentCompras.DsRecorrerDescripcionAutoFactura(Val(parametro_busqueda), EmpCodigo)

        Else

            dsMoverCompras = sentCompras.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

        End If

        Me.TextBox2.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMPROVEEDOR"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODPROVEEDOR"))
        Me.Label19.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NOMBREPROVEEDOR"))

        Me.TextBox8.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMSUCURSAL"))
        Me.TextBox8.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODSUCURSAL"))
        Me.Label30.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESSUCURSAL"))

        Me.TextBox3.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESCOMPROBANTE"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMCOMPRA"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.FECHACOMPRA"))
        Me.TextBox6.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESMONEDA"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMRESPONSABLE"))
        Me.Label29.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESRESPONSABLE"))
        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALIVA"))
        Me.TxtMoneda12.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALCOMPRA"))
        Me.CheckBox1.DataBindings.Add(New Binding("Checked", dsMoverCompras, "Table.ANULADO"))
        txtSucursalCob.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODSUCURSALCOB"))
        txtSucursalCob.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMSUCURSALCOB"))
        lblSucursalCob.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESSUCURSALCOB"))
        ' The totals are taken while the bindings are still active, before the clears below detach
        ' the currency boxes.
        totaldescuento = CDec(TxtMoneda10.Text)
        totaliva = CDec(TxtMoneda11.Text)
        totalfactura = CDec(TxtMoneda12.Text)
        TextBox5.Text = funFecha()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda7.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()
        Me.TxtMoneda10.DataBindings.Clear()
        Me.TxtMoneda11.DataBindings.Clear()
        Me.TxtMoneda12.DataBindings.Clear()

        TxtMoneda1.TextoText(TxtMoneda1.Text)
        TxtMoneda2.TextoText(TxtMoneda2.Text)
        ' The quotes go through TextoText while the totals TxtMoneda7 to TxtMoneda12 go through
        ' TextoSQL, which differs from AsignarDataBinds.
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        txtSucursalCob.DataBindings.Clear()
        lblSucursalCob.DataBindings.Clear()

        DgCuotas.DataBindings.Clear()
        ' Zeroed for the same reason as in AsignarDataBinds, since CargaFacturaPagar only
        ' increments it.
        cuentacuota = 0
        CargaFacturaPagar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
            MakeTableFpago()
            MakeDataStylePaganza()
            myDataSet2 = New DataSet("detpaganza")
            DgCuotas.DataSource = myDataSet2.tables("detpaganza")
        End If
        decimalmoneda()

    End Sub

    ''' <summary>
    ''' Reads the installments of the code in TextBox1 through drfacpag. For each row, cuota,
    ''' importe and vencimiento are written into TxtMoneda16, TxtMoneda13 and TextBox25.
    ''' MakeDataSetPaganza is then called and the fields cleared. cuentacuota counts on from the
    ''' caller's value, so three rows after a reset give 3.
    ''' </summary>
    Sub CargaFacturaPagar()
        myDataSet2 = New DataSet
        dr = sentCompras.drfacpag(TextBox1.Text)
        MakeTableFpago()
        limpiaFormaPago()

        Try
            Do While dr.Read()
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                cuentacuota = cuentacuota + 1
                ' Only the first row's due date is kept in fechaPV. With rows due on two dates,
                ' the one read first wins.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetPaganza()
                limpiaFormaPago()
            Loop
        Finally
            ' The reader is closed and the grid bound inside Finally, so both happen even when
            ' reading a row throws.
            dr.Close()
            MakeDataStylePaganza()
            DgCuotas.DataSource = myDataSet2.tables("detPaganza")

        End Try
    End Sub


#End Region

End Class
End Namespace
