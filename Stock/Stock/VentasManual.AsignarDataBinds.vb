' Fills the manual-sales form with one stored sale and its dependent data. Both methods follow the
' same order: reset the bindings, reload the sale into dsMoverVentas, bind each header field, work
' out which customer's file number to show, reset the bindings again, then load details,
' adjustments, instalments, payment form, default VAT and customer balance. AsignarDataBinds finds
' the sale code through TextBox1, which it binds to the caller's DataSet. AsignarDataBindsBuscar
' takes the code as a parameter and also binds the telemarketing seller fields. Later steps read
' the Tag values set by the bindings, so the bindings must be in place before they run.
Imports Funcion

Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' TextBox1 is bound to the caller's DataSet so that its Text holds codventa from that
        ' set's current row. The next reload reads TextBox1.Text, so this binding has to come
        ' first.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' The sale is reloaded by its code, and every binding below targets this new instance, not
        ' the disposed one. Val turns non-numeric text such as "abc" into 0, so a bad code reaches
        ' DsRecorrerDescripcion as 0 instead of raising an error.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

        ' Paired fields follow one pattern: Text shows the visible number, Tag holds the internal
        ' code, and the neighbouring label shows the description. Later steps in this method read
        ' TextBox2.Tag, TextBox33.Tag and txtNumSucursal.Tag as lookup keys.
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))

        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))

        ' These run once the currency fields are bound and before the amount boxes are bound.
        DecimalMoneda()
        DecimalCotizacion()

        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))

        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        ' This branch code is used below as the CODSUCURSAL condition when the file number is
        ' looked up in CLIENTESFICHAS.
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))

        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))

        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))


        TextBox24.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCONDICION"))

        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESLISTA"))

        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))

        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))

        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))

        TextBox27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCENTRO"))
        TextBox27.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCENTRO"))

        Label56.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCENTRO"))

        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))

        ' Label57 starts empty and then takes CLINICAORIGEN from the sale. That value later
        ' becomes the middle part of the composed "Clínica Origen" text.
        Label57.Text = ""
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLINICAORIGEN"))

        TextBox28.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMEDICO"))
        TextBox28.DataBindings.Add(New Binding("TAG", dsMoverVentas, "Table.CODMEDICO"))
        Label59.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMEDICO"))

        TextBox30.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPROMOTOR"))
        TextBox30.DataBindings.Add(New Binding("TAG", dsMoverVentas, "Table.CODPROMOTOR"))
        Label60.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESPROMOTOR"))

        TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.OBSERVACION"))

        TextBox33.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.BENEFICIARIO"))
        ' CODCLIENTE2 in Tag decides below whether the beneficiary or the invoiced customer is
        ' used to find the file number.
        TextBox33.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE2"))

        ' The handler is called directly with Nothing for both the sender and the event arguments,
        ' so it must not use them. It runs only after the customer fields are bound.
        TextBox2_Validated(Nothing, Nothing)

        'aqui descriminamos la denominacion del LABEL 
        Dim codcliente As Integer
        Dim nficha As String
        ' For example, a Tag of 57 shows the beneficiary in 12-point bold IndianRed and uses
        ' customer 57. A Tag of 0 restores the 8-point regular black style and uses the invoiced
        ' customer from TextBox2.Tag.
        If Not (TextBox33.Tag = Nothing Or TextBox33.Tag = 0) Then
            TextBox33.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            TextBox33.ForeColor = Color.IndianRed
            codcliente = TextBox33.Tag
        Else
            TextBox33.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            TextBox33.ForeColor = Color.Black
            codcliente = TextBox2.Tag
        End If

        ' The last argument joins EmpCodigo with an extra condition, so the lookup is limited to
        ' the sale's branch. With company 1 and branch 3 it becomes "1 AND CODSUCURSAL = 3".
        nficha = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS", "CODCLIENTE", codcliente, EmpCodigo & " AND CODSUCURSAL = " & txtNumSucursal.Tag)
        ' Not binds more tightly than Or, so this reads as (Not (Tag = Nothing)) Or (Tag = 0),
        ' which is not the parenthesised form used above. The two branches differ only in the
        ' fallback key: codcliente here and TextBox2.Tag in the Else branch.
        If Not TextBox33.Tag = Nothing Or TextBox33.Tag = 0 Then
            ' An empty result or "0" means there is no branch record. The fallback reads CLIENTES
            ' using codcliente, the same customer chosen above.
            If nficha = "" Or nficha = "0" Then
                'buscamos la ficha en clientes porque login sucursal, solo actualiza automaticamente la ficha de principal, no pregunte
                nficha = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTES", "CODCLIENTE", codcliente, EmpCodigo)

                ' If CLINICAORIGEN is "Centro" and the fallback returns 120, the label reads
                ' "Clínica Origen: Centro - Ficha Origen: 120". A branch hit uses "Ficha de
                ' Sucursal" instead.
                Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha Origen: " & nficha

            Else
                Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha de Sucursal: " & nficha

            End If
        Else
            If nficha = "" Or nficha = "0" Then
                'buscamos la ficha en clientes porque login sucursal, solo actualiza automaticamente la ficha de principal, no pregunte
                nficha = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)

                Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha Origen: " & nficha

            Else
                Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha de Sucursal: " & nficha

            End If
        End If
        If nficha = "0" Then nficha = ""

        ' The same two calls as at the start run again here, after every field and the composed
        ' Label57 text have been filled from dsMoverVentas.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each currency box is passed its own current text. TxtMoneda9 and TxtMoneda12 are not
        ' bound in this method, so they are passed whatever they already held.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' Details and adjustments load only after the header fields, including the branch,
        ' customer and currency Tags, are filled.
        CargarDetalle()
        CargarDetalleAjustes()
        ' The count is reset before CargaFacturaCobrar, so the two tests below reflect only what
        ' that call leaves in cuentacuota for this sale.
        cuentacuota = 0
        CargaFacturaCobrar()

        ' This tests the same count that the instalment check below uses to select RadioButton1.
        If cuentacuota = 0 Then
            Dim vrxcodcob As String

            ' The collected-invoice record is looked up by the sale code in TextBox1. The code is
            ' passed through Val and CLng so that only a number is placed into the condition text.
            vrxcodcob = Principal.funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(TextBox1.Text.Trim)) & "----", "", EmpCodigo)
            ' The String result is compared with 0 through late-bound conversion. Both paths clear
            ' the payment form first, and only a positive code loads that collection into it.
            If vrxcodcob > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(vrxcodcob)
            Else
                limpiarFormaCobro()
            End If
        End If

        ' For example, a cuentacuota of 3 checks RadioButton2 and skips the payment-form lookup
        ' above. A cuentacuota of 0 checks RadioButton1.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        ' The default VAT and the customer balance are set last, once the customer, details and
        ' payment state are loaded.
        IvaPredeterminado()
        saldocliente()

    End Sub

    ''' <summary>
    ''' This does the same work as AsignarDataBinds, but the sale code comes from the caller instead
    ''' of a bound TextBox1. It also binds the telemarketing seller fields (TextBox32 and Label64).
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' The sale is loaded directly by parametro_busqueda. TextBox1 is not bound or changed by
        ' this method.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))

        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))

        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))

        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))

        DecimalMoneda()
        DecimalCotizacion()

        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))

        TextBox28.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMEDICO"))
        TextBox28.DataBindings.Add(New Binding("TAG", dsMoverVentas, "Table.CODMEDICO"))
        Label59.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMEDICO"))

        ' These telemarketing seller fields are bound only here, not in AsignarDataBinds.
        TextBox32.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDORTELEMKT"))
        TextBox32.DataBindings.Add(New Binding("TAG", dsMoverVentas, "Table.CODVENDEDORTELEMKT"))
        Label64.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDORTELEMKT"))

        TextBox30.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPROMOTOR"))
        TextBox30.DataBindings.Add(New Binding("TAG", dsMoverVentas, "Table.CODPROMOTOR"))
        Label60.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESPROMOTOR"))

        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))

        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))

        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))


        TextBox24.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCONDICION"))

        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESLISTA"))

        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))

        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))

        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))

        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))

        TextBox27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCENTRO"))
        TextBox27.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCENTRO"))

        Label56.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCENTRO"))

        Label57.Text = ""
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLINICAORIGEN"))

        TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.OBSERVACION"))

        TextBox33.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.BENEFICIARIO"))
        TextBox33.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE2"))

        ' As in AsignarDataBinds, the validation handler gets Nothing for both arguments and runs
        ' after the customer fields are bound.
        TextBox2_Validated(Nothing, Nothing)

        'aqui descriminamos la denominacion del LABEL 
        Dim codcliente As Integer
        Dim nficha As String
        ' A beneficiary code other than Nothing or 0 highlights TextBox33 and is used as the
        ' customer for the file lookup. Otherwise the style is reset and TextBox2.Tag is used.
        If Not (TextBox33.Tag = Nothing Or TextBox33.Tag = 0) Then
            TextBox33.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            TextBox33.ForeColor = Color.IndianRed
            codcliente = TextBox33.Tag
        Else
            TextBox33.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            TextBox33.ForeColor = Color.Black
            codcliente = TextBox2.Tag
        End If

        ' The lookup is limited to the branch in txtNumSucursal.Tag through the condition appended
        ' to EmpCodigo.
        nficha = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS", "CODCLIENTE", codcliente, EmpCodigo & " AND CODSUCURSAL = " & txtNumSucursal.Tag)
        ' This condition groups as (Not (Tag = Nothing)) Or (Tag = 0), because Not binds more
        ' tightly than Or.
        If Not TextBox33.Tag = Nothing Or TextBox33.Tag = 0 Then
            ' An empty result or "0" falls back to CLIENTES using codcliente, the same customer
            ' chosen above.
            If nficha = "" Or nficha = "0" Then
                'buscamos la ficha en clientes porque login sucursal, solo actualiza automaticamente la ficha de principal, no pregunte
                nficha = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTES", "CODCLIENTE", codcliente, EmpCodigo)

                Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha Origen: " & nficha

            Else
                Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha de Sucursal: " & nficha

            End If
        Else
            If nficha = "" Or nficha = "0" Then
                'buscamos la ficha en clientes porque login sucursal, solo actualiza automaticamente la ficha de principal, no pregunte
                nficha = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)

                Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha Origen: " & nficha

            Else
                Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha de Sucursal: " & nficha

            End If
        End If
        If nficha = "0" Then nficha = ""

        ' The bindings are reset a second time only after the header and the composed Label57 text
        ' are complete.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        CargarDetalle()
        CargarDetalleAjustes()
        cuentacuota = 0
        ' CargaFacturaCobrar starts from a cuentacuota of zero, and both the payment-form lookup
        ' and the radio-button choice below depend on its result.
        CargaFacturaCobrar()

        If cuentacuota = 0 Then
            Dim vrxcodcob As String

            ' This lookup reads the sale code from TextBox1's current text, not from
            ' parametro_busqueda.
            vrxcodcob = Principal.funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(TextBox1.Text.Trim)) & "----", "", EmpCodigo)
            If vrxcodcob > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(vrxcodcob)
            Else
                limpiarFormaCobro()
            End If
        End If

        ' If any instalment was counted, RadioButton2 is checked. Otherwise RadioButton1 is
        ' checked.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        ' As in the other method, the default VAT and the customer balance are set after
        ' everything else has loaded.
        IvaPredeterminado()
        saldocliente()

    End Sub

End Class
End Namespace
