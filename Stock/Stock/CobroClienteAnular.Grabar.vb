' Validates, saves, deletes and browses customer receipts on a Windows Forms form whose controls
' are bound to rows returned by the ZalroRex.Cobranzas object. Grabar checks the header fields,
' the closing date, duplicate codes and numbers, and that the payment-form, invoice and receipt
' totals agree before it passes the detail DataTables to Insertar_Recibo_Caja. Eliminar checks the
' movement date and any links to incomes or RRHH before calling Eliminar_Caja. Navigation and
' search go through VerificarDatos, which reloads ds only while CargarDatos is set, and
' AsignarDataBinds, which rebinds every control to the current code and reloads its detail grids.
Imports Funcion
Imports ZalroRex
Imports JalreNix
Imports BD

Namespace Stock
Partial Public Class CobroClienteAnular
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared lookup helper: Grabar uses it for the duplicate-code and duplicate-number checks, and
    ''' Eliminar uses it for the income and RRHH link checks.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion

    Private ZalroRex As New ZalroRex.Cobranzas
    ''' <summary>
    ''' Reload flag. Grabar, Cancelar and Eliminar set it to True, and VerificarDatos reloads ds
    ''' only when it is True and then clears it, so the next navigation after a change sees fresh
    ''' data.
    ''' </summary>
    Dim CargarDatos As Boolean
    ''' <summary>
    ''' List of receipt codes from DsRecorrerCodigo. Its "Table" drives the BindingContext position
    ''' used by the navigation buttons.
    ''' </summary>
    Dim ds As DataSet
    ''' <summary>
    ''' Header row of the receipt currently shown. AsignarDataBinds rebuilds it each time the
    ''' position changes.
    ''' </summary>
    Dim myDataSet As Object
    ''' <summary>
    ''' The detail tables are passed together to Insertar_Recibo_Caja. Grabar sums the ImpRecibo
    ''' column of detFormaCobro and detFactura to check totals, and Eliminar also reads detFactura.
    ''' </summary>
    Private detFormaCobro As DataTable
    Private detCheque As DataTable
    Private detFactura As DataTable
    Private detTarjeta As DataTable
    Private detNCredito As DataTable
    Private detDefinido As DataTable
    Private detDeposito As DataTable
    ''' <summary>
    ''' Decimal places of the receipt currency, taken from DecimalMoneda(TextBox6.Tag) in
    ''' AsignarDataBinds and passed on to the insert.
    ''' </summary>
    Private cantdecimalRecibo As Integer
    Private dtBilletes As DataTable

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents PanelFP As System.Windows.Forms.Panel
    Friend WithEvents Panelcheque As System.Windows.Forms.Panel
    Friend WithEvents PanelDebitos As System.Windows.Forms.Panel
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox


#Region "Grabando Comprobante"
    ''' <summary>
    ''' Each failed check shows a message, focuses the offending control and exits, so nothing
    ''' reaches the database until every check passes. The order is required fields, dates, detail
    ''' rows, duplicates, then totals.
    ''' </summary>
    Sub Grabar()
        ' TextBox12 mirrors the list: index 0 gives "1" (a receipt applied to invoices) and any
        ' other index gives "0". The later checks and the insert read TextBox12 rather than the
        ' list.
        If CheckedListBox1.SelectedIndex = 0 Then
            TextBox12.Text = "1"
        Else
            TextBox12.Text = "0"
        End If
        'Controla los datos cargados
        If TextBox2.Text.Length = 0 Then
            Mensaje("Ingrese código de Sucursal")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Length = 0 Then
            Mensaje("Ingrese código de Cliente")
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text.Length = 0 Then
            Mensaje("Ingrese Tipo de Comprobante")
            TextBox4.Focus()
            Exit Sub
        End If
        If TextBox5.Text = "" Then
            Mensaje("Ingrese Número de Comprobante")
            TextBox5.Focus()
            Exit Sub
        End If
        If TextBox6.Text.Length = 0 Then
            Mensaje("Ingrese Código de Moneda")
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text.Length = 0 Then
            Mensaje("Ingrese Importe")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Cobro")
            TextBox9.Focus()
            Exit Sub
        Else
            ' ControlFechaCierre must accept the payment date. On rejection the field is emptied
            ' so the user has to type it again.
            If Not ControlFechaCierre(CType(TextBox9.Text, String)) Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual")
                TextBox9.Text = ""
                TextBox9.Focus()
                Exit Sub
            End If
        End If
        If TextBox30.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Proceso")
            TextBox30.Focus()
            Exit Sub
        Else
            ' The process date goes through the same closing-date rule as the payment date.
            If Not ControlFechaCierre(CType(TextBox30.Text, String)) Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual")
                TextBox30.Text = ""
                TextBox30.Focus()
                Exit Sub
            End If
        End If
        If TextBox10.Text.Length = 0 Then
            Mensaje("Ingrese Cobrador")
            TextBox10.Focus()
            Exit Sub
        End If
        ' An empty amount becomes 0 so the later CDec conversion does not fail on an empty string.
        If TxtMoneda8.Text.Length = 0 Then
            TxtMoneda8.Text = 0
        End If
        ' With no payment-form rows, the payment panel is shown and the other two are hidden, so
        ' the user lands where the missing data is entered.
        If detFormaCobro.Rows.Count = 0 Then
            Mensaje("Ingrese la Forma de Cobro")

            PanelFP.Visible = True
            Panelcheque.Visible = False
            PanelDebitos.Visible = False
            TextBox17.Focus()
            Exit Sub

        End If

        ' Invoices are required only for applied receipts (TipoRecibo "1"). Advance receipts may
        ' be saved with no invoices.
        If (TextBox12.Text = "1") Then
            If detFactura.Rows.Count = 0 Then
                Mensaje("Ingrese las Facturas a Cobrar")
                PanelFP.Visible = False
                Panelcheque.Visible = False
                PanelDebitos.Visible = True
                TextBox17.Focus()
                Exit Sub
            End If
        End If
        If TextBox1.Text.Length <> 0 Then
            ' The code counts as taken when the lookup returns the same text back. The check runs
            ' only when a code is already typed.
            If sentFuncion.Validar_Tabla("CODCOBRANZA", "COBRANZAS", "CODCOBRANZA", TextBox1.Text, EmpCodigo) = TextBox1.Text Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If
        If TextBox5.Text.Length <> 0 Then
            ' Any result other than "0" is treated as an existing receipt number for the company.
            If sentFuncion.Descripcion_Tabla("NUMCOMPROBANTE", "COBRANZAS", "NUMCOMPROBANTE", TextBox5.Text.Trim(), EmpCodigo) <> "0" Then
                Mensaje("Numero de Comprobante ya Existe")
                Exit Sub
            End If
        End If
        If CheckedListBox1.SelectedIndex = 0 Then
            ' For applied receipts, the receipt amount must equal TxtMoneda12, the total affected
            ' shown on the form.
            If CDec(TxtMoneda1.Text) <> CDec(TxtMoneda12.Text) Then
                Mensaje("El importe del Recibo debe ser igual al importe total afectado")
                Exit Sub
            End If
        End If


        ' Payment-form rows of 600 and 400 give tot1 = 1000. A receipt amount of 1000 passes,
        ' while 950 stops the save.
        Dim tot1 As Decimal = 0
        For i = 0 To detFormaCobro.Rows.Count - 1
            tot1 = tot1 + CDec(detFormaCobro.Rows(i).Item("ImpRecibo"))
        Next
        If tot1 <> CDec(TxtMoneda1.Text) Then
            MsgBox("Hay diferencia entre el total del recibo y la forma de cobro", vbInformation, "Cobro de Facturas Crédito")
            Exit Sub
        End If

        ' Applied receipts also need TxtMoneda8 at zero and the invoice ImpRecibo sum equal to
        ' tot1. For example, invoices of 700 and 300 match tot1 = 1000, but 700 alone does not.
        If CheckedListBox1.SelectedIndex = 0 Then
            If CDec(TxtMoneda8.Text) <> 0 Then
                MsgBox("Hay diferencia entre el total del recibo y la forma de cobro", vbInformation, "Cobro de Facturas Crédito")
                Exit Sub
            End If

            Dim tot2 As Decimal = 0
            For i = 0 To detFactura.Rows.Count - 1
                tot2 = tot2 + CDec(detFactura.Rows(i).Item("ImpRecibo"))
            Next
            If tot1 <> tot2 Then
                MsgBox("Hay diferencia entre el total del recibo y la forma de cobro", vbInformation, "Cobro de Facturas Crédito")
                Exit Sub
            End If
        End If

        'UpDate DataBase If necesary
        If cmdGrabar.Text = "&Grabar" Then
            ' The insert runs only when the button reads "&Grabar". It receives the Tag codes of
            ' the bound lookups, the base-currency amounts and every detail table, and writes the
            ' returned receipt code into TextBox1.
            TextBox1.Text = ZalroRex.Insertar_Recibo_Caja(UsuCodigo, TextBox2.Tag, EmpCodigo, TextBox4.Tag, CType(TextBox5.Text, String), TextBox12.Text, CType(TextBox9.Text, String), CType(TxtMoneda2.TxtMonedaBase, Decimal), TextBox6.Tag, TxtMoneda25.TxtMonedaBase, TxtMoneda26.TxtMonedaBase, TextBox3.Tag, TextBox10.Tag, detFormaCobro, detFactura, detCheque, detTarjeta, detNCredito, detDefinido, CType(cantdecimalRecibo, Integer), CType(TxtMoneda8.TxtMonedaBase, Decimal), TextBox30.Text, TxtMoneda1.Text, dtBilletes, detDeposito)

            ' A returned code above zero means success. Otherwise the method exits with the form
            ' still filled so the user can retry.
            If TextBox1.Text > 0 Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        End If

        ' After saving, the form is cleared and buttons are reset. CargarDatos is raised so the
        ' next VerificarDatos reloads the list, and Nuevo prepares the next receipt.
        Limpiar()
        HabilitarBotones()
        CargarDatos = True ' Carga el Grid con las modificaciones
        Nuevo()

    End Sub
#End Region

#Region "Cancelando Acción"
    ''' <summary>
    ''' In modification mode only the button caption is restored and the fields are kept. Otherwise
    ''' the form is cleared and, because CargarDatos was just set, VerificarDatos reloads the list.
    ''' </summary>
    Sub Cancelar()
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"

        Else
            Limpiar()
            VerificarDatos()   'Para que  refresque el autonumérico
        End If
        cmdAnular.Focus()

    End Sub
#End Region

#Region "Eliminar Comprobante"
    Sub Eliminar()
        ' Reads the stored payment date as dd/mm/yyyy (style 103), or an empty string when it is
        ' null, and checks it against the closing date.
        Dim fech As Object = Principal.funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHACOBRO,103),'')", "COBRANZAS", "CODCOBRANZA", Val(TextBox1.Text), EmpCodigo)

        If Not ControlFechaCierre(CType(fech, String)) Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual")
            Exit Sub
        End If

        ' An advance receipt (TipoRecibo "0") that already has invoice rows applied cannot be
        ' deleted.
        If TextBox12.Text = "0" Then
            If detFactura.Rows.Count > 0 Then
                Mensaje("Comprobante no puede ser eliminado porque tiene pagos en Avance Aplicados!")
                Return
            End If
        End If

        ' A maximum above zero means some CAJAFACTURASCREDITO row of this receipt already has a
        ' CODINGRESO, so the receipt belongs to an income.
        If sentFuncion.Maximo("CODCOBRANZA", "CAJAFACTURASCREDITO WHERE CODCOBRANZA = " & Val(TextBox1.Text) & " AND CODINGRESO IS NOT NULL") > 0 Then
            Mensaje("Comprobante no puede ser eliminado porque forma parte de un Ingreso!")
            Exit Sub
        End If

        ' Receipts linked in FACTURAAFECTADARRHH get their own warning. Both branches then call
        ' Eliminar_Caja with the same arguments and, on success, clear the form and raise
        ' CargarDatos.
        If sentFuncion.Maximo("CODCOBRANZA", "FACTURAAFECTADARRHH WHERE CODCOBRANZA = " & Val(TextBox1.Text) & "") > 0 Then
            If MsgBox("Este Recibo fue Generado desde RRHH " & Chr(13) & Chr(10) & "Desea Continuar", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Eliminar Recibo") = vbNo Then Exit Sub
            If ZalroRex.Eliminar_Caja(Val(TextBox1.Text), detFactura, EmpCodigo, detDeposito) Then
                Mensaje("Registro Eliminado")
                Limpiar()
                CargarDatos = True
            Else
                Mensaje("Registro No fue Eliminado")
            End If
        Else
            If MsgBox("¿Está seguro de eliminar este Recibo?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Eliminar Recibo") = MsgBoxResult.Yes Then
                If ZalroRex.Eliminar_Caja(Val(TextBox1.Text), detFactura, EmpCodigo, detDeposito) Then
                    Mensaje("Registro Eliminado")
                    Limpiar()
                    CargarDatos = True
                Else
                    Mensaje("Registro No fue Eliminado")
                End If
            End If
        End If
    End Sub
#End Region

#Region "Botones de Navegación"
    ''' <summary>
    ''' Each navigation step first refreshes ds if it is flagged, then moves the binding position,
    ''' then rebinds the header and details for the new current code. The CurrencyManager keeps
    ''' Position inside the row range, so Anterior on the first row or Siguiente on the last stays
    ''' put.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        BindingContext(ds, "Table").Position = 0 ' Con contador Manual
        AsignarDataBinds(ds)
    End Sub
    Sub Anterior()
        VerificarDatos()
        BindingContext(ds, "Table").Position -= 1 ' Con contador Manual
        AsignarDataBinds(ds)
    End Sub
    Sub Siguiente()
        VerificarDatos()
        BindingContext(ds, "Table").Position += 1 ' Con contador Manual
        AsignarDataBinds(ds)
    End Sub
    Sub Ultimo()
        VerificarDatos()
        BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1 ' Con contador Manual
        AsignarDataBinds(ds)
    End Sub
#End Region

    Sub Buscar()
        ' Searches receipts joined to clients, voucher types and collectors for the current
        ' company, showing number, client, collector and date. The chosen CODCOBRANZA is returned
        ' in Campo_clave_tablas.
        MdBuscador.Buscar_Tabla("COBRANZAS CO INNER JOIN CLIENTES C ON CO.CODCLIENTE = C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = CO.CODCOMPROBANTE INNER JOIN COBRADOR COB ON COB.CODCOBRADOR = CO.CODCOBRADOR",
                                "MAX(RTRIM(TC.NUMTIPOCOMPRO)) + ' - ' + MAX(RTRIM(CO.NUMCOMPROBANTE))", "MAX(CO.CODCOBRANZA)",
                                "MAX(RTRIM(CO.NUMCOMPROBANTE))", "Buscar",
                                "CO.CODEMPRESA =", "CO.CODCOBRANZA", "", "MAX(RTRIM(C.APELLIDO)+' '+RTRIM(C.NOMBRE))", "Cliente", "MAX(COB.DESCOBRADOR)", "Cobrador", "MAX(CONVERT(VARCHAR(10), CO.FECHACOBRO, 103))", "Fecha", "", "", "", "", 0L, "100")

        ' A key of 0 means the user closed the search without choosing a receipt.
        If MdBuscador.Campo_clave_tablas = 0 Then
            Exit Sub
        Else
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(CType(TextBox1.Text, Long))
        End If
    End Sub

    ''' <summary>
    ''' Only reloads when CargarDatos is True, so repeated navigation reuses the loaded list until a
    ''' save, cancel or delete marks it stale.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then
            ds.Clear()
            ds = ZalroRex.DsRecorrerCodigo(EmpCodigo, 0, 1)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Runs before every rebind, because adding a second binding to the same property of a control
    ''' throws an ArgumentException.
    ''' </summary>
    Private Sub LimpiarDataBinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox30.DataBindings.Clear()
        TextBox10.DataBindings.Clear() 'Cobrador
        TextBox12.DataBindings.Clear()  'TipoRecibo
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label12.DataBindings.Clear()
        Label16.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Loads a given receipt code into the form the same way the search does.
    ''' </summary>
    Sub cargar(ByVal codigo As Long)
        AsignarDataBindsBuscar(codigo)
    End Sub

    ''' <summary>
    ''' Binds TextBox1 to the current code in ds, then fetches that code's header into myDataSet and
    ''' binds the rest. Text shows the visible number, while Tag holds the internal code that Grabar
    ''' passes to the insert.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        LimpiarDataBinds()

        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODCOBRANZA"))
        ' With no current row there is no code, so the other controls are left unbound and the
        ' details are not loaded.
        If TextBox1.Text.Length = 0 Then Exit Sub
        myDataSet.Dispose()
        myDataSet.Clear()
        myDataSet = ZalroRex.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("tag", myDataSet, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCLIENTE"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCLIENTE"))
        Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NOMBRECLIENTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMTIPOCOMPRO"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOMPROBANTE"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOMPROBANTE"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMMONEDARECIBO"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.MONEDARECIBO"))
        TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION1MR"))
        TxtMoneda26.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION2MR"))
        Label12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESMONEDARECIBO"))
        ' Must follow the TextBox6 Tag binding, because the currency code is needed to set the
        ' decimal places before the amount boxes are bound.
        cantdecimalRecibo = CInt(DecimalMoneda(TextBox6.Tag))
        txtMonedaDecimal(cantdecimalRecibo)
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.IMPORTERECIBONETO"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TOTALDESCUENTO"))
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHACOBRO"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOBRADOR"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOBRADOR"))
        Label16.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOBRADOR"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TIPCOBRO"))
        TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.SALDOMONEDARECIBO"))
        TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHAPROCESO"))

        ' Trims padding from the bound values so the length checks and comparisons in Grabar work
        ' on clean text.
        TextBox1.Text = TextBox1.Text.Trim()
        TextBox2.Text = TextBox2.Text.Trim()
        TextBox3.Text = TextBox3.Text.Trim()
        TextBox4.Text = TextBox4.Text.Trim()
        TextBox5.Text = TextBox5.Text.Trim()
        TextBox6.Text = TextBox6.Text.Trim()
        TextBox9.Text = TextBox9.Text.Trim()
        TextBox30.Text = TextBox30.Text.Trim()
        TextBox10.Text = TextBox10.Text.Trim()
        TextBox12.Text = TextBox12.Text.Trim()
        Label9.Text = Label9.Text.Trim()
        Label10.Text = Label10.Text.Trim()
        Label11.Text = Label11.Text.Trim()
        Label12.Text = Label12.Text.Trim()
        Label16.Text = Label16.Text.Trim()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        ' Loads the payment-form and invoice grids for this receipt before the totals are computed
        ' from them.
        CargarFormadePago()
        CargarFacturaAfectada()

        TotalFP()
        TotalFacturas()
        ' Reverses the mapping used in Grabar: TipoRecibo "1" selects index 0 and any other value
        ' selects index 1.
        If TextBox12.Text = "1" Then
            CheckedListBox1.SelectedIndex = 0
        Else
            CheckedListBox1.SelectedIndex = 1
        End If

    End Sub

End Class
End Namespace
