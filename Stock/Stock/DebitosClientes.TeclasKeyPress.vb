' Shows a stored sale together with its installments and tax lines, and drives keyboard entry on
' the form's fields. AsignarDataBindsBuscarCodigo fetches the record and binds it to the controls
' just long enough to copy the values in. It then loads the installments through
' CargaFacturaCobrar, recomputes totals, unbinds everything and rebuilds mIVA through
' CrearTablaMIVA from TextBox8. In the KeyPress handlers, Enter moves focus along a fixed chain
' (TextBox17, TextBox2, TextBox3, TextBox6, TextBox7, TextBox5, TextBox4, TxtMoneda1, TxtMoneda2,
' TxtMoneda6, TxtMoneda9, TxtMoneda3, TxtMoneda8, TxtMoneda7, NumericUpDown1, TextBox22), and '*'
' opens a lookup whose chosen key arrives in campo_clave_tablas. A key is dropped by setting tecla
' to 0, which makes the handler set e.Handled. The Validated handlers then resolve the typed codes
' into descriptions and related fields.
Option Compare Text
Imports System.Data
Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports FacturacionElectronica
Namespace stock
Partial Public Class DebitosClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The bindings only serve to copy the first row of the fetched table into the controls. Every
    ''' binding is removed before the method ends, so the controls keep those values as plain text,
    ''' and later typing does not write back into dsMoverVentas.
    ''' </summary>
    Private Sub AsignarDataBindsBuscarCodigo(ByVal parametro_busqueda As Long)
        '**************LIMPIA DEBAS
        TextBox17.DataBindings.Clear()
        ' Each control is unbound before new bindings are added, because WinForms throws if a
        ' second binding targets the same property of a control.
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox22.DataBindings.Clear()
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

        '**************LIMPIA DEBAS

        dsMoverVentas.Dispose()
        ' The previous dataset is thrown away and replaced by the query result for this code and
        ' EmpCodigo. Every binding below reads columns of that result's table named "Table".
        dsMoverVentas.Clear()
        dsMoverVentas = sentDebitosCliente.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)


        '**************
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        ' Text carries the number the user sees and types, while Tag carries the internal code.
        ' The same pair is used for comprobante, moneda, vendedor and sucursal, and other code
        ' reads Tag as the key.
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label16.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))

        ' Runs once the currency has been bound into TextBox4, and before the cotización and
        ' amount fields receive their values.
        DecimalMoneda()
        DecimalCotizacion()

        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVenta"))
        TextBox5.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))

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

        ' The amount fields are unbound before TextoSQL is applied to their own text, so what that
        ' call writes is neither pushed back into nor overwritten from dsMoverVentas.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear() 'nographica
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        DgCuotas.DataBindings.Clear()
        cuentacuota = 0   'esta variable se incrementa para contar la cantidad de facturas a dar por cobradas
        CargaFacturaCobrar() 'esta rutina de carga los datos de la tabla de cobranzas que corresponden a las facturas a cancelar
        ' After loading, cuentacuota equals the number of installment rows read. With one row the
        ' up-down shows 0; with three rows it shows 3. TextBox22 receives fechaPV, the due date of
        ' the first row read.
        If cuentacuota > 0 Then
            MakeTotalesCobranza()
            If cuentacuota = 1 Then
                NumericUpDown1.Value = 0 : TextBox22.Text = fechaPV
            Else
                NumericUpDown1.Value = cuentacuota : TextBox22.Text = fechaPV
            End If
        End If


        ' Runs while the header values are still in place and before the final unbinding, so the
        ' totals use the freshly loaded amounts.
        totales()


        ' The final unbinding leaves the loaded values in the controls as ordinary text.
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

        ' TextBox8 is converted implicitly to Long for the call, so text that is not numeric
        ' raises a conversion error. An empty box skips the rebuild, and mIVA keeps its previous
        ' content.
        If TextBox8.Text <> "" Then
            CrearTablaMIVA(TextBox8.Text, False, False, True)
        End If

    End Sub

    ''' <summary>
    ''' Replaces mIVA with a fresh table from MakeTableMIVA and fills it with the tax lines of
    ''' Codigo_a_Buscar. All three flags run the same query with the same arguments. With every flag
    ''' False, dsMakeIVA stays an empty DataSet with no "Table", and reading its row count then
    ''' fails.
    ''' </summary>
    Private Sub CrearTablaMIVA(ByVal Codigo_a_Buscar As Long, Optional ByVal Es_Compras_Contabilidad As Boolean = False, Optional ByVal Es_Ventas_Contabilidad As Boolean = False, Optional ByVal Es_Ventas_Clientes As Boolean = False)
        Dim dsMakeIVA As New DataSet
        mIVA = New DataTable
        mIVA = sentFuncion.MakeTableMIVA(mIVA)
        '*************PARA COMPRAS
        If Es_Compras_Contabilidad Then
            dsMakeIVA = sentDebitosCliente.DsRecorrerDescripcionMIVA("", "", Codigo_a_Buscar)
        End If
        '*******************PARA VENTAS
        If Es_Ventas_Contabilidad Then
            dsMakeIVA = sentDebitosCliente.DsRecorrerDescripcionMIVA("", "", Codigo_a_Buscar)
        End If
        '************************PARA VENTAS ENTRE CLIENTES
        If Es_Ventas_Clientes Then
            dsMakeIVA = sentDebitosCliente.DsRecorrerDescripcionMIVA("", "", Codigo_a_Buscar)
        End If
        '*************************************************
        Dim fila As Decimal
        Dim ultimafila As Decimal
        Dim newFILA As DataRow
        fila = 0.0
        ' An empty result gives -1 here, so the loop body never runs and mIVA stays without rows.
        ultimafila = dsMakeIVA.Tables("Table").Rows.Count - 1
        fila = 0.0
        While fila <= ultimafila
            ' The row index is taken from mIVA's row count, so source row N lands in mIVA row N
            ' only while mIVA started empty. With 3 source rows, fila goes 0, 1, 2, then becomes 3
            ' and the loop ends. The source columns codiva and DesIVA are stored as Codigo and
            ' Descripcion.
            fila = mIVA.Rows.Count
            newFILA = mIVA.NewRow
            mIVA.Rows.Add(newFILA)
            mIVA.Rows(fila)("Importe") = dsMakeIVA.Tables("Table").Rows(fila)("Importe")
            mIVA.Rows(fila)("Impuesto") = dsMakeIVA.Tables("Table").Rows(fila)("Impuesto")
            mIVA.Rows(fila)("Codigo") = dsMakeIVA.Tables("Table").Rows(fila)("codiva")
            mIVA.Rows(fila)("NumIVA") = dsMakeIVA.Tables("Table").Rows(fila)("NumIVA")
            mIVA.Rows(fila)("Descripcion") = dsMakeIVA.Tables("Table").Rows(fila)("DesIVA")
            fila = fila + 1
        End While
    End Sub
    ''' <summary>
    ''' Enter moves to TxtMoneda14. The method has no Handles clause, so it runs only if it is
    ''' attached with AddHandler.
    ''' </summary>
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda14.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Asterisk opens the customer lookup. A returned key of 0 means nothing was chosen, and the
    ''' customer fields are blanked. Otherwise Tag receives the key, Text receives NUMCLIENTE and
    ''' Label10 receives "Apellido, Nombre". Setting e.Handled keeps the '*' out of the box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox3.Focus()
        End If
        If tecla = 42 Then  'ASTERISCO
            Buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE")
            If campo_clave_tablas = 0 Then
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label10.Text = ""
            Else
                TextBox2.Tag = campo_clave_tablas

                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo, True)
                Label10.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo, True)

            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Asterisk binds TextBox3.Text to NUMCODIGO of the chosen comprobante. That binding stays in
    ''' place until the next clear, and Tag is not updated in this handler.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox6.Focus()
        End If
        If tecla = 42 Then  'ASTERISCO
            Dim dstipocomp As New Data.DataSet
            Buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox3.DataBindings.Clear()
            dstipocomp.Dispose()
            dstipocomp.Clear()
            dstipocomp = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(campo_clave_tablas), EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", dstipocomp, "Table.NUMCODIGO"))
            TextBox3.Text = TextBox3.Text.Trim
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
 
    ''' <summary>
    ''' Same lookup pattern as TextBox3, over MONEDA. Enter passes focus to the first cotización
    ''' field.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 42 Then  'ASTERISCO
            Dim dsNWmoneda As New Data.DataSet
            Buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            TextBox4.DataBindings.Clear()
            dsNWmoneda.Dispose()
            dsNWmoneda.Clear()
            dsNWmoneda = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(campo_clave_tablas), EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", dsNWmoneda, "Table.NUMCODIGO"))
            TextBox4.Text = TextBox4.Text.Trim
            e.Handled = True
        End If
        If tecla = 13 Then
            TxtMoneda1.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same lookup pattern over VENDEDOR. Here campo_clave_tablas is passed as is, without going
    ''' through Val.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox4.Focus()
        End If
        If tecla = 42 Then  'ASTERISCO
            Dim dsNWvend As New Data.DataSet
            Buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            TextBox5.DataBindings.Clear()
            dsNWvend.Dispose()
            dsNWvend.Clear()
            dsNWvend = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", (campo_clave_tablas), EmpCodigo)
            TextBox5.DataBindings.Add(New Binding("Text", dsNWvend, "Table.NUMCODIGO"))
            TextBox5.Text = TextBox5.Text.Trim
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts only digits, backspace, Enter, space and '*'. For example, 'a' is not found by
    ''' InStr, becomes 0 and is discarded. '*' passes the filter and, having no branch of its own
    ''' here, is typed into the box.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim Carac

        Carac = "0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(Carac, Chr(tecla), CompareMethod.Text) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox7.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Date field: digits, '/', backspace, Enter, space and '*' pass the filter. '*' then replaces
    ''' the whole text with today's date from funFecha and is not typed.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim Carac

        Carac = "/0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(Carac, Chr(tecla), CompareMethod.Text) = 0 Then
            tecla = 0
        Else
            Select Case TextBox7.Text.Length
                ' At lengths 2 and 5 a slash is appended before the keystroke is inserted, so
                ' typing 1, 2, 3 gives "12/3". Only a digit appends it; Enter, '*' and
                ' backspace do not.
                Case 2, 5
                    If tecla >= 48 And tecla <= 57 Then
                        TextBox7.AppendText("/")
                    End If
            End Select
            If tecla = 13 Then
                TextBox5.Focus()
            End If
        End If
        If tecla = 42 Then
            TextBox7.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha Hasta")
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
   
    ''' <summary>
    ''' KeyPress fires before the typed character reaches the text, so totales() sees the amount as
    ''' it was before this key.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda8.Focus()
        End If
        totales()
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Like TxtMoneda3: totales() runs on every key, before that key is applied to the text.
    ''' </summary>
    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda9.Focus()
        End If
        totales()

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter only; this field is not recomputed while typing.
    ''' </summary>
    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            NumericUpDown1.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Like TxtMoneda3: totales() runs before the key is applied to the text.
    ''' </summary>
    Private Sub TxtMoneda8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda7.Focus()
        End If
        totales()
       
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Asterisk opens frmmagicIVA on the current mIVA. On OK, both amounts are written only when
    ''' TotalGrabada is non-zero. Each amount is rounded to candecimales first: with candecimales 2,
    ''' a tax of 21.456 becomes 21.46.
    ''' </summary>
    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda3.Focus()

        End If
        If tecla = 42 Then  'ASTERISCO
            Dim frm As New frmmagicIVA
            frm.mIva = mIVA
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim getvalores As parametros
                getvalores = frm.ImporteTotal
                If getvalores.TotalGrabada <> 0 Then
                    TxtMoneda8.Text = getvalores.TotalImpuesto
                    ' The assignment converts the text to Decimal implicitly, using the current
                    ' culture's number format.
                    Dim importe As Decimal = TxtMoneda8.Text
                    importe = Math.Round(importe, candecimales)
                    TxtMoneda8.TextoText(importe)

                   
                End If
                If getvalores.TotalGrabada <> 0 Then
                    TxtMoneda9.Text = getvalores.TotalGrabada
                    Dim importe7 As Decimal = TxtMoneda9.Text
                    importe7 = Math.Round(importe7, candecimales)
                    TxtMoneda9.TextoText(importe7)
                    ' mIVA takes the dialog's table only in this branch, when TotalGrabada is not
                    ' 0.
                    mIVA = getvalores.MagicIVATable
                End If

            End If
            ' A form shown with ShowDialog is hidden rather than disposed when it closes, so it is
            ' released here explicitly.
            frm.Dispose()
           
        End If
        ' Runs on every key in this field, including after the dialog has filled in the amounts.
        totales()
        totales()
       
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the first cotización field to the second.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda2.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from the second cotización to the exempt amount.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda6.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter writes "linea" into textfocus2 before focusing it, while TextBox22 focuses it without
    ''' writing anything. Asterisk loads today's date.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If tecla = 42 Then
            TextBox25.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha Hasta")
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Last field of the Enter chain. Asterisk loads today's date in place of typed text.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            textfocus2.Focus()
        End If
        If tecla = 42 Then
            TextBox22.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha Hasta")
            e.Handled = True
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' No Handles clause, so it runs only if it is attached with AddHandler.
    ''' </summary>
    Private Sub TxtMoneda25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            NumericUpDown1.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter passes focus from the installment count to the first due date.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox22.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts letters including ñ and accented vowels, digits, "/&amp;#@", space, backspace, Enter
    ''' and '*'. Asterisk is zeroed so that it is not typed, and the branch fills the number and
    ''' description from the chosen key without setting Tag.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim Carac

        Carac = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" & "0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(Carac, Chr(tecla), CompareMethod.Text) = 0 Then
            tecla = 0
        Else
            Select Case tecla
                Case 13
                    TextBox2.Focus()
                Case 42  'ASTERISCO
                    tecla = 0
                    Buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo, True)
                    Label9.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo, True)
            End Select
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus to the due date TextBox25.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox25.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same Enter handling as TxtMoneda16.
    ''' </summary>
    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox25.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    '7**************************************
    Public Sub CargaFacturaCobrar()

        ' A new DataSet is created on each call, so earlier installment rows are dropped. Val
        ' turns a non-numeric TextBox8 into 0 before the query.
        myDataSet2 = New DataSet()

        dr = SentVentas.drfaccob(Val(TextBox8.Text))
        MakeTableFpago()
        limpiaFormaPago()

        Try
            While dr.Read()
                ' The installment controls act as staging for each row. They must hold the row's
                ' values before MakeDataSetCobranza runs, and they are cleared again before the
                ' next row. With three rows, the up-down shows 0, 1 and 2 in turn while
                ' cuentacuota ends at 3.
                TxtMoneda16.Text = dr.Item("cuota")
                TxtMoneda16.TextoSQL(TxtMoneda16.Text)
                TxtMoneda13.Text = dr.Item("importe")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = dr.Item("vencimiento")
                If cuentacuota = 0 Then
                    NumericUpDown1.Value = 0 : fechaPV = TextBox25.Text
                Else
                    NumericUpDown1.Value = cuentacuota
                End If
                cuentacuota = cuentacuota + 1
                MakeDataSetCobranza() 'carga los dtos de cargados a la tabla temporal
           
                limpiaFormaPago()
            End While
        Finally
            ' Finally closes the reader and binds the grid even when reading fails. With no Catch,
            ' the error still reaches the caller.
            dr.Close()

            MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End Try

    End Sub

    ''' <summary>
    ''' When the customer cannot be saved (cmdGrabar disabled) nothing else runs. A Tag of 0 clears
    ''' the seller fields. Otherwise the name, customer type, credit limit and the customer's seller
    ''' are looked up by the typed NUMCLIENTE.
    ''' </summary>
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label10, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "NUMCLIENTE",
         EmpCodigo))
        If cmdGrabar.Enabled = True Then
            If TextBox2.Tag = 0 Then
                TextBox5.Text = ""
                TextBox5.Tag = 0
                Label17.Text = ""
                Exit Sub
            End If

            Label10.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)

            tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
            LimiteCredito = sentFuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
            ' TextBox5.Tag must be set before the next two lookups, because both use it as the
            ' VENDEDOR key.
            TextBox5.Tag = sentFuncion.Descripcion_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
            TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox5.Tag, EmpCodigo, True)
            ' A seller number of "0" means the customer has no seller, so the seller fields are
            ' blanked instead of showing it.
            If TextBox5.Text.Trim <> "0" Then
                Label17.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox5.Tag, EmpCodigo, True)
            Else
                TextBox5.Text = ""
                Label17.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reports the result of validating the comprobante code against TIPOCOMPROBANTE.
    ''' </summary>
    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label11, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO",
                EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        ' Runs only while the button reads "&Grabar"; Option Compare Text makes that check
        ' case-insensitive. Label16 is blanked first, so a failed lookup leaves no stale
        ' description. An unknown code returns focus to the box, and the currency routines then
        ' run in this order.
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                Label16.Text = ""
                TextBox4.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, EmpCodigo, True)
                If TextBox4.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox4.Focus()
                    Exit Sub
                End If

                Dim salida As String = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, EmpCodigo, True)
                Label16.Text = salida
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
            'End of If cmdGrabar.Text = "&Grabar" Then

        End If

    End Sub
End Class
End Namespace
