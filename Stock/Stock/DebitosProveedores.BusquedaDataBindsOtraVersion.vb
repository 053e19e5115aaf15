' Loads a supplier debit document (a purchase record) into this form and deletes one, using
' form-level state shared with the rest of the partial class. Option Compare Text makes the file's
' string comparisons case-insensitive. Each search writes the table, key, number and description
' columns into Principal's search fields before opening the BuscarCodigo dialog. BuscarXNumero
' passes the chosen code to AsignarDataBindsBuscar, while AsignarDataBinds takes the code from the
' current row of a dataset the caller supplies. Both loaders copy the header from
' sentDebitosProveedores.DsRecorrerDescripcion into controls, reload installments through
' CargaFacturaCobrar, set the payment-mode radio buttons and rebuild the tax table mIVA.
Option Compare Text
Imports System.data
Imports SentFacturaAPagar
Imports System.Data.SqlClient

Namespace stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the purchase whose code is in TextBox8 only after every gate passes: a nonzero code,
    ''' the balance check when RadioButton2 is checked, no payment-application rows for the code,
    ''' and a Yes answer.
    ''' </summary>
    Private Sub Eliminar()
        ' Val returns 0 for empty or non-numeric text, so a blank box and a zero code are both
        ' rejected here.
        If Val(TextBox8.Text.Trim) = 0 Then
            Mensaje("No se ha seleccionado un comprobante")
            Exit Sub
        End If
        If RadioButton2.Checked = True Then
            ' ComparaSaldo gets the code, the amount shown in TxtMoneda7 and the company, and a
            ' False result blocks deletion. RadioButton2 is the option the loaders check when
            ' MODALIDADPAGO is above zero. CDec throws if TxtMoneda7 does not hold a number.
            If sentDebitosProveedores.ComparaSaldo(Val(TextBox8.Text.Trim), CDec(TxtMoneda7.Text), Principal.EmpCodigo) = False Then
                Mensaje("Este Comprobante no se puede eliminar")
                Exit Sub
            End If
        End If
        Dim codcompra As Long
        codcompra = Val(TextBox8.Text)
        ' Maximo returns the largest CODCOMPRA among payment-application rows for this purchase,
        ' so any value above zero means at least one payment refers to it. Because codcompra is a
        ' Long, the concatenated filter contains only digits.
        If sentFuncion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & codcompra & " ") > 0 Then
            Mensaje("Este Comprobante no se puede eliminar porque ya tiene pagos aplicados")
            Exit Sub
        End If
        Dim fMensaje As New frmMensaje
        fMensaje.lblMensaje.Text = "Desea eliminar el Comprobante"
        ' ShowDialog is modal, so DialogResult is read only after the user has answered.
        fMensaje.ShowDialog()
        If fMensaje.DialogResult = DialogResult.Yes Then
            ' eliminar also receives the branch code and detcobranza, and the form is reset only
            ' when it returns True.
            If sentDebitosProveedores.eliminar(Val(TextBox8.Text), Principal.SucCodigo, detcobranza) = True Then
                Mensaje("Registro eliminado correctamente")
                valor = 1
                CargarDatos = True
                limpiar()
                cmdNuevo.Select()
                ' The new DataSet has no tables, so the lookup returns Nothing and the installment
                ' grid is left without a data source, which empties it.
                myDataSet = New DataSet("detcobranza")
                DgCuotas.DataSource = myDataSet.tables("detcobranza")
                CargarDatos = True
                ' A Tag of 2 selects VerificarDatosComprasExternas. The same Tag value makes
                ' AsignarDataBinds read CODCOMPRAP instead of CODCOMPRA.
                If Me.Tag = 2 Then
                    VerificarDatosComprasExternas()
                Else
                    VerificarDatos()
                End If
            Else
                Mensaje("Registro no se ha eliminado, vuelva a intentarlo")
            End If
        End If
        ' This line runs after either answer, so the dialog is released whether or not the delete
        ' happened. The earlier exits occur before the dialog is created.
        fMensaje.Dispose()
    End Sub
    ''' <summary>
    ''' Generic lookup: the four Principal fields tell BuscarCodigo which table and columns to list,
    ''' with no extra filter. On OK the chosen key is left in MdBuscador.Campo_clave_tablas for the
    ''' caller to read, and nothing on this form changes. Cancel leaves that field untouched.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim orden As String = campo_para_busqueda
        Dim busqueda As New BuscarCodigo
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = orden
        Principal.NombretablaBus = nombre_tabla
        busqueda.sentencia_where = ""
        busqueda.Text = nombre_tabla
        busqueda.ShowDialog()
        If busqueda.DialogResult = System.Windows.Forms.DialogResult.OK Then
            With busqueda.ResultadoBusqueda
                MdBuscador.Campo_clave_tablas = .CodBuscar
            End With
        End If
        busqueda.Dispose()
    End Sub
    ''' <summary>
    ''' Does the same lookup as buscar_tabla, fixed to the COMPRAS table keyed by CODCOMPRA and
    ''' NUMCOMPRA. The result goes to MdBuscador.Campo_clave_tablas, not to the form.
    ''' </summary>
    Public Sub Buscar()
        Dim Descripcion, dibujo As String
        Descripcion = dibujo
        Dim busqueda As New BuscarCodigo
        Principal.CodigoBus = "CODCOMPRA"
        Principal.NumCodigoBus = "NUMCOMPRA"
        Principal.DescripcionBus = Descripcion
        Principal.NombretablaBus = "COMPRAS"
        busqueda.sentencia_where = ""
        busqueda.Text = "COMPRAS"
        busqueda.ShowDialog()
        If busqueda.DialogResult = System.Windows.Forms.DialogResult.OK Then
            With busqueda.ResultadoBusqueda
                MdBuscador.Campo_clave_tablas = .CodBuscar
            End With
        End If
        busqueda.Dispose()
    End Sub
    ''' <summary>
    ''' Lists purchases joined to their document type, shown as number / type description with the
    ''' date as dd/mm/yyyy (SQL Server style 103), for ESTADO 5 only. The chosen CODCOMPRA then
    ''' loads the whole form.
    ''' </summary>
    Sub BuscarXNumero()
        Dim Descripcion As String = "RTRIM(C.NUMCOMPRA)+' / '+RTRIM(TC.DESCOMPROBANTE)"
        Dim sentencia_where As String = "TC.CODCOMPROBANTE = C.CODCOMPROBANTE AND  C.ESTADO = 5 AND C.CODEMPRESA =  "
        Dim busqueda As New BuscarCodigo
        Principal.CodigoBus = "C.CODCOMPRA"
        Principal.NumCodigoBus = "CONVERT(VARCHAR(10),C.FECHACOMPRA,103)"
        Principal.DescripcionBus = "RTRIM(C.NUMCOMPRA)+' / '+RTRIM(TC.DESCOMPROBANTE)"
        Principal.NombretablaBus = "TIPOCOMPROBANTE TC, COMPRAS C"
        busqueda.sentencia_where = sentencia_where
        busqueda.Text = "Compras"
        busqueda.ShowDialog()
        If busqueda.DialogResult = System.Windows.Forms.DialogResult.OK Then
            With busqueda.ResultadoBusqueda
                ' TextBox8 is set first because AsignarDataBindsBuscar leaves it alone and later
                ' reads it to build the tax table.
                TextBox8.Text = .CodBuscar
                AsignarDataBindsBuscar(.CodBuscar)
                CargarDatos = True
                MakeTotalesCobranza()
                MonedaCotizacion()
                DgCuotas.DataBindings.Clear()
                ' cuentacuota is zeroed so CargaFacturaCobrar can count installments into it,
                ' repeating the load AsignarDataBindsBuscar already did, this time with
                ' CargarDatos set to True.
                cuentacuota = 0
                CargaFacturaCobrar()
                If cuentacuota > 0 Then
                    Call MakeTotalesCobranza()
                    ' A single installment shows as 0 in NumericUpDown1, while larger counts show
                    ' as they are. For example, 1 shows 0 and 3 shows 3. fechaPV goes into
                    ' TextBox22 in both cases.
                    If cuentacuota = 1 Then
                        NumericUpDown1.Value = 0
                        TextBox22.Text = fechaPV
                    Else
                        NumericUpDown1.Value = cuentacuota
                        TextBox22.Text = fechaPV
                    End If
                End If
                DecimalMoneda()
                totales()
            End With
        End If
        busqueda.Dispose()
    End Sub
    ''' <summary>
    ''' Fills the header from the current row of dslocal. Binding TextBox8 to the key column copies
    ''' that row's purchase code into its Text, and that code drives the description query. Every
    ''' control after that is bound and then unbound, so values are copied once and the controls do
    ''' not stay tied to dsMoverVentas.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        ' Existing bindings are cleared first because adding a second binding for the same
        ' property of a control throws.
        TextBox1.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()

        TextBox22.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label17.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label29.DataBindings.Clear()

        ' Any Tag other than 2 reads the key from CODCOMPRA.
        If Me.Tag = 2 Then
            TextBox8.DataBindings.Add(New Binding("Text", dslocal, "Table.CODCOMPRAP"))
        Else
            TextBox8.DataBindings.Add(New Binding("Text", dslocal, "Table.CODCOMPRA"))
        End If

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' Val turns the bound code in TextBox8 into a number for DsRecorrerDescripcion, which
        ' returns the header for that purchase in the company. Each Binding added below pushes the
        ' row's value into the control at once: Tag receives the internal code and Text the
        ' visible number.
        dsMoverVentas = sentDebitosProveedores.DsRecorrerDescripcion(Val(TextBox8.Text.Trim), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPROVEEDOR"))
        Label10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBREPROVEEDOR"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label16.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        ' DecimalMoneda is called once the currency fields are filled and before any amount field
        ' is bound.
        Call DecimalMoneda()

        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCOMPRA"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHACOMPRA"))

        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRESPONSABLE"))
        Label17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRESPONSABLE"))
        TextBox9.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))

        TextBox12.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCENTRO"))
        TextBox12.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCENTRO"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))

        TxtMoneda3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TxtMoneda9.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCENTRO"))

        TextBox1.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODTIPOGASTODET"))
        TextBox1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOGASTODET"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESTIPOGASTODET"))

        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.factura_original"))

        'totales
        TxtMoneda1.DataBindings.Clear()
        ' The amount boxes lose their bindings but keep the values just copied, and each box's own
        ' text is then passed to its TextoSQL.
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        ' totales runs here, before the installments are loaded. AsignarDataBindsBuscar runs it
        ' after them.
        Call totales()

        MonedaCotizacion()
        DgCuotas.DataBindings.Clear()
        ' cuentacuota must start at 0 because CargaFacturaCobrar counts into it and the branch
        ' below reads the result.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            Call MakeTotalesCobranza()
            If cuentacuota = 1 Then
                NumericUpDown1.Value = 0
                TextBox22.Text = fechaPV
            Else
                NumericUpDown1.Value = cuentacuota
                TextBox22.Text = fechaPV
            End If
        End If

        'modalidad de pago
        If TextBox11.TextLength > 0 Then
            ' MODALIDADPAGO above zero checks RadioButton2, and zero or below checks RadioButton1;
            ' for example, 1 selects RadioButton2. Empty text leaves both buttons as they were,
            ' and non-numeric text makes CDbl throw.
            If CDbl(TextBox11.Text) > 0 Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False
            End If
        End If

        ' This last unbind keeps the copied values. TextBox1, TextBox13 and Label21 are not in
        ' this list and stay bound to dsMoverVentas until the next load clears them at its start.
        TextBox17.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox22.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label17.DataBindings.Clear()
        Label29.DataBindings.Clear()
        ' With no purchase code there is nothing to break down. Otherwise the text is converted
        ' implicitly to the Long parameter of CrearTablaMIVA.
        If TextBox8.TextLength = 0 Then Exit Sub
        CrearTablaMIVA(TextBox8.Text, False, False, True)

    End Sub
    ''' <summary>
    ''' Loads the form the same way as AsignarDataBinds, but the code arrives as a parameter and
    ''' TextBox8 is never bound, so it keeps what the caller wrote. Here totales runs after the
    ''' installments instead of before them.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox17.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox1.DataBindings.Clear()

        TextBox22.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label17.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label29.DataBindings.Clear()

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' The code passed in, not the content of TextBox8, selects the header row.
        dsMoverVentas = sentDebitosProveedores.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPROVEEDOR"))
        Label10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBREPROVEEDOR"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))

        TextBox12.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCENTRO"))
        TextBox12.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCENTRO"))

        Label16.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCENTRO"))
        Call DecimalMoneda()

        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCOMPRA"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHACOMPRA"))

        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRESPONSABLE"))
        Label17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRESPONSABLE"))
        TextBox9.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))

        TxtMoneda3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TxtMoneda9.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        TextBox1.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODTIPOGASTODET"))
        TextBox1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOGASTODET"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESTIPOGASTODET"))

        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.factura_original"))

        'totales
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        MonedaCotizacion()
        DgCuotas.DataBindings.Clear()
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            Call MakeTotalesCobranza()
            If cuentacuota = 1 Then
                NumericUpDown1.Value = 0
                TextBox22.Text = fechaPV
            Else
                NumericUpDown1.Value = cuentacuota
                TextBox22.Text = fechaPV
            End If
        End If
        ' Totals are computed after CargaFacturaCobrar and MakeTotalesCobranza have run.
        totales()
        If TextBox11.TextLength > 0 Then
            If CDbl(TextBox11.Text) > 0 Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False
            End If
        End If
        TextBox17.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox22.DataBindings.Clear()
        ' Unlike AsignarDataBinds, this unbind includes TextBox1 and Label21. TextBox13 still
        ' stays bound.
        TextBox1.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label17.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label29.DataBindings.Clear()

        ' TextBox8 was set by the caller, so this check fails only when the caller passed an empty
        ' code.
        If TextBox8.TextLength = 0 Then Exit Sub
        CrearTablaMIVA(TextBox8.Text, False, False, True)
    End Sub
    ''' <summary>
    ''' Rebuilds the form-level tax table mIVA for one purchase. Every flag runs the same
    ''' DsRecorrerDescripcionMIVA query for the code, so the rows do not depend on which flag is
    ''' set. At least one flag must be True: otherwise DsCalculoIVA has no table named Table and the
    ''' Rows access throws. Both callers in this file pass only the last flag.
    ''' </summary>
    Private Sub CrearTablaMIVA(ByVal Codigo_a_Buscar As Long, Optional ByVal Es_Compras_Contabilidad As Boolean = False, _
                               Optional ByVal Es_Ventas_Contabilidad As Boolean = False, Optional ByVal Es_Compras_Proveedores As Boolean = False)
        Dim DsCalculoIVA As New DataSet
        ' mIVA is replaced rather than appended to, so each load starts from the columns
        ' MakeTableMIVA defines.
        mIVA = New DataTable
        mIVA = sentFuncion.MakeTableMIVA(mIVA)
        If Es_Compras_Contabilidad = True Then DsCalculoIVA = sentDebitosProveedores.DsRecorrerDescripcionMIVA("", "", Codigo_a_Buscar)
        If Es_Ventas_Contabilidad = True Then DsCalculoIVA = sentDebitosProveedores.DsRecorrerDescripcionMIVA("", "", Codigo_a_Buscar)
        If Es_Compras_Proveedores = True Then DsCalculoIVA = sentDebitosProveedores.DsRecorrerDescripcionMIVA("", "", Codigo_a_Buscar)
        Dim i As Decimal
        ' The upper bound is evaluated once, from the source row count.
        For i = 0 To DsCalculoIVA.Tables("Table").Rows.Count - 1
            ' i is reset to mIVA's row count just before the new row is added. When mIVA starts
            ' empty this equals the loop counter: with 3 source rows, i takes 0, 1 and 2, and
            ' source row i is copied into mIVA row i.
            i = CDec(mIVA.Rows.Count)
            Dim dFila As DataRow
            dFila = mIVA.NewRow
            mIVA.Rows.Add(dFila)
            ' Column names differ between the two tables: codiva goes to Codigo and DesIVA to
            ' Descripcion, while Importe, Impuesto and NumIVA keep their names.
            mIVA.Rows(CInt(i)).Item("Importe") = DsCalculoIVA.Tables("Table").Rows(CInt(i)).Item("Importe")
            mIVA.Rows(CInt(i)).Item("Impuesto") = DsCalculoIVA.Tables("Table").Rows(CInt(i)).Item("Impuesto")
            mIVA.Rows(CInt(i)).Item("Codigo") = DsCalculoIVA.Tables("Table").Rows(CInt(i)).Item("codiva")
            mIVA.Rows(CInt(i)).Item("NumIVA") = DsCalculoIVA.Tables("Table").Rows(CInt(i)).Item("NumIVA")
            mIVA.Rows(CInt(i)).Item("Descripcion") = DsCalculoIVA.Tables("Table").Rows(CInt(i)).Item("DesIVA")
        Next
    End Sub
    ''' <summary>
    ''' Enter (character code 13) moves focus to TxtMoneda14. A null character is marked handled so
    ''' it goes no further, and every other key passes through unchanged.
    ''' </summary>
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda14.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
