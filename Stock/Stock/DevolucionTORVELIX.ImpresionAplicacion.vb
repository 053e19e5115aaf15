' Looks up a return document, checks an entered quantity, prints the return receipt through
' Crystal Reports, and applies the return's credit amount to the customer's account. Aplicacion is
' the entry point for applying credit. It reads the linked sale code in TextBox7.Tag, that sale's
' payment mode and the balances left in totalsaldofactura or totalsaldo. From these it picks which
' helper to call and may split the amount between two of them. The three helpers here each fill a
' collection form from this form's fields. They report success only when that form's TextBox1 ends
' up holding a positive number. Printing reads the return code from TextBox1, and ImpDevolucion
' builds the report data from it.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the shared search dialog over DEVOLUCION, showing the formatted return date, the
    ''' return number and the stamp number, and loads the selected return into the form.
    ''' </summary>
    Public Sub BuscarXNumero()
        MdBuscador.Buscar_Tabla("DEVOLUCION", "CONVERT(VARCHAR(10), FECHADEVOLUCION, 103)", "CODDEVOLUCION", _
                                "NUMDEVOLUCION", "Buscar Ventas", "", "", "", "ISNULL(TIMBRADO, 0)", "Timbrado", _
                                "", "", "", "", "", "", "")
        ' A key of "0" is treated as no selection, so the form keeps whatever it was showing.
        If MdBuscador.Campo_clave_tablas <> "0" Then
            ' TextBox1 holds the return code that ImpDevolucion and the printing path later read
            ' back with Val.
            TextBox1.Text = Val(MdBuscador.Campo_clave_tablas)
            AsignarDataBindsBuscar(Val(TextBox1.Text))
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        ' The check only runs when encontro is 1. canventa is the remaining quantity the entry is
        ' compared against.
        If encontro = 1 Then
            ' An empty box is set to 0 first so that CDec gets a numeric string instead of failing
            ' on "".
            If TxtMoneda3.Text = "" Then
                TxtMoneda3.Text = 0
            End If
            Dim canventa2 As Decimal = CDec(TxtMoneda3.Text)
            ' When the entry is too high, focus goes back to the box after the message, but the
            ' value is not cleared or capped.
            If canventa2 > canventa Then
                Mensajes("La cantidad ingresada es mayor al saldo")
                TxtMoneda3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation and then prints to the printer named in nomImpresora. If the user
    ''' answers No, nothing happens. If the name is empty, only a message is shown.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim Imprimir As DialogResult = MsgBox("¿Desea imprimir este Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Devoluciones")
        If Imprimir = Windows.Forms.DialogResult.Yes Then
            If nomImpresora = "" Then
                Mensajes("No ha seleccionado una impresora")
                Exit Sub
            Else
                PrintReport(nomImpresora)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the return report, sets all four page margins to the same value, binds the data from
    ''' ImpDevolucion, sends one copy to the given printer and then releases the report.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        Dim pageMargins As CrystalDecisions.Shared.PageMargins

        'Instancia del objeto CrystalReport
        Dim reportDocument As New Reportes.impDevolucion
        'Obtiene la Propiedad PageMargins de la Propiedad PrintOptions
        pageMargins = reportDocument.PrintOptions.PageMargins

        ' The margins are read, changed and then written back with ApplyPageMargins, because
        ' assigning to the copy alone does not change the report.
        pageMargins.bottomMargin = 350
        pageMargins.leftMargin = 350
        pageMargins.rightMargin = 350
        pageMargins.topMargin = 350

        'Establece la propiedad PageMargins con el nuevo diseño
        reportDocument.PrintOptions.ApplyPageMargins(pageMargins)
        'Asigna la fuente de datos al reporte
        reportDocument.SetDataSource(ImpDevolucion())
        'Asigna el nombre de la impresora a la PrinterSettings del Objeto CrystalReport
        reportDocument.PrintOptions.PrinterName = printerName

        'Imprime el reporte
        reportDocument.PrintToPrinter(1, False, 0, 0)
        ' Closing and disposing the report straight after printing frees its resources, since a
        ' new report object is created on each print.
        reportDocument.Close()
        reportDocument.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the data set used by the return report. It is built by informe.ImpDevolucion from
    ''' the return code in TextBox1 and the decimal and product-type settings passed with it.
    ''' </summary>
    Public Function ImpDevolucion() As DataSet
        Dim Info As New Funcion.Sistema
        Dim Informes As New SentInformes.Informes
        Dim VerInformes As New VerInformes
        Dim Carpeta As String = Info.AppPath(False)
        Try
            ' When the application path ends in "bin", the last four characters (the separator
            ' plus "bin") are cut off. For example, "C:\App\bin" becomes "C:\App".
            Dim Str As String = Carpeta.Substring(Carpeta.Length - 3, 3)
            If Str = "bin" Then
                Carpeta = Carpeta.Substring(0, Carpeta.Length - 4)
            End If
        Finally
        End Try
        Carpeta = Carpeta & "\DsBalance.xsd"
        ' Val(TextBox1.Text) gives 0 when the box is empty or not numeric, so the report is asked
        ' for return code 0 in that case.
        Return informe.ImpDevolucion(Val(TextBox1.Text), CANDECIMALESIMPORTE, Candecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES)
    End Function

    ''' <summary>
    ''' Scrolling the detail grid moves focus out of it: to TextBox9 while saving is enabled,
    ''' otherwise to the New button.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled = True Then
            Me.TextBox9.Focus()
        Else
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Each path that tries an application shows a message and returns that attempt's result. Any
    ''' No answer to a prompt skips the application and still returns True.
    ''' </summary>
    Public Function Aplicacion() As Boolean

        Dim importeNotaCredito As Decimal
        Dim importe As Decimal
        Dim montoFacturasaplicadas As Integer
        Dim importeFactura As Decimal


        ' The credit is the amount in TxtMoneda12 times the factor in TxtMoneda1. For example, 100
        ' × 5 gives 500. Amounts handed to the helpers are divided back by the same factor.
        importeNotaCredito = TxtMoneda12.Text * TxtMoneda1.Text

        ' A positive Tag means the return is linked to a sale, so the balance used comes from that
        ' sale and not from the customer as a whole.
        If TextBox7.Tag > 0 Then
            ' Reads the sale's MODALIDADPAGO. Only the value 1 leads to application against that
            ' sale. Any other value only offers an advance receipt.
            montoFacturasaplicadas = funcion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", TextBox7.Tag, EmpCodigo)
            If montoFacturasaplicadas = 1 Then
                Using frm As New frmMensaje
                frm.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
                frm.ShowDialog()
                If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                    ' saldofactura is called before totalsaldofactura is read, so the comparison
                    ' below uses the balance for this sale.
                    saldofactura()
                    If totalsaldofactura > 0 Then
                        ' The check is strictly less than. A credit equal to the balance goes to
                        ' the else branch, which applies exactly the balance and creates no
                        ' receipt.
                        If importeNotaCredito < totalsaldofactura Then
                            importe = TxtMoneda12.Text
                            If aplicaCuentaCorrienteAFacturaEspecificada(importe) Then
                                Mensajes("La Devolución se ha aplicado correctamente!")
                                Return True
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        Else
                            importeFactura = TxtMoneda1.Text
                            ' Only the outstanding balance, in TxtMoneda12 units, is applied to
                            ' the sale. With a credit of 500, a balance of 300 and a factor of 5,
                            ' this gives 300 / 5 = 60.
                            importe = totalsaldofactura / importeFactura
                            If aplicaCuentaCorrienteAFacturaEspecificada(importe) Then
                                ' The surplus goes to a receipt on account. In the example above,
                                ' (500 − 300) / 5 = 40. When the credit equals the balance, no
                                ' receipt is made.
                                If importeNotaCredito > totalsaldofactura Then
                                    importeFactura = TxtMoneda1.Text
                                    importe = (importeNotaCredito - totalsaldofactura) / importeFactura
                                    If aplicaReciboaCuenta(importe) Then
                                        Mensajes("La Devolución se ha aplicado correctamente!")
                                        Return True
                                    Else
                                        Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                        Return False
                                    End If
                                Else
                                    Mensajes("La Devolución se ha aplicado correctamente!")
                                    Return True
                                End If
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        End If
                    Else
                        ' When the sale has no balance left, the whole TxtMoneda12 amount becomes
                        ' a receipt on account.
                        importe = TxtMoneda12.Text
                        If aplicaReciboaCuenta(importe) Then
                            Mensajes("La Devolución se ha aplicado correctamente!")
                            Return True
                        Else
                            Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                            Return False
                        End If
                    End If
                End If
                End Using
            Else
                Using frm As New frmMensaje
                frm.lblMensaje.Text = "Se genera Recibo de Anticipo?"
                frm.ShowDialog()
                ' If the user declines the advance receipt, execution reaches the final Return
                ' True without applying anything.
                If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                    importe = TxtMoneda12.Text
                    If aplicaReciboaCuenta(importe) Then
                        Mensajes("La Devolución se ha aplicado correctamente!")
                        Return True
                    Else
                        Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                        Return False
                    End If
                End If
                End Using
            End If
        Else
            Using frm As New frmMensaje
            frm.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' saldocliente is called before totalsaldo is read, so the customer's total
                ' outstanding balance decides the split.
                saldocliente()
                If totalsaldo > 0 Then
                    ' Unlike the sale branch, this check is less than or equal, so a credit equal
                    ' to the balance is applied in full with no receipt.
                    If importeNotaCredito <= totalsaldo Then
                        importe = TxtMoneda12.Text
                        ' A form Tag of "AplicaciónFactura" opens the collection dialog so the
                        ' user can apply the amount by hand. Any other Tag applies and saves it
                        ' automatically.
                        If Me.Tag = "AplicaciónFactura" Then
                            If aplicaCuentaCorriente(importe) Then
                                Mensajes("La Devolución se ha aplicado correctamente!")
                                Return True
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        Else
                            If aplicaAutomatico(importe) Then
                                Mensajes("La Devolución se ha aplicado correctamente!")
                                Return True
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        End If
                    Else
                        ' Only the outstanding balance is applied here, divided back by the
                        ' factor as in the invoice branch. The remainder goes to a receipt
                        ' below.
                        importe = totalsaldo / CDec(TxtMoneda1.Text)
                        If Me.Tag = "AplicaciónFactura" Then
                            If aplicaCuentaCorriente(importe) Then
                                importeFactura = TxtMoneda1.Text
                                ' The receipt is attempted only when the first application
                                ' succeeds. If the receipt then fails, the account application is
                                ' not undone.
                                importe = (importeNotaCredito - totalsaldo) / importeFactura
                                If aplicaReciboaCuenta(importe) Then
                                    Mensajes("La Devolución se ha aplicado correctamente!")
                                    Return True
                                Else
                                    Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                    Return False
                                End If
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        Else
                            If aplicaAutomatico(importe) Then
                                importeFactura = TxtMoneda1.Text
                                importe = (importeNotaCredito - totalsaldo) / importeFactura
                                If aplicaReciboaCuenta(importe) Then
                                    Mensajes("La Devolución se ha aplicado correctamente!")
                                    Return True
                                Else
                                    Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                    Return False
                                End If
                            Else
                                Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        End If
                    End If
                Else
                    ' With no outstanding balance, the full amount goes to a receipt on account.
                    ' The success message says so.
                    importe = TxtMoneda12.Text
                    If aplicaReciboaCuenta(importe) Then
                        Mensajes("Este Cliente no tiene saldo pendiente en Cuenta Corriente... se creará un recibo a cuenta")
                        Return True
                    Else
                        Mensajes("Ha ocurrido un error al aplicar la Devolución!")
                        Return False
                    End If
                End If
            End If
            End Using
        End If
        ' Reached when the user declines a prompt.
        Return True
    End Function

    ''' <summary>
    ''' Fills a CobroCliente form with this return's customer, document, date, currency and amount,
    ''' and opens it as a dialog so the user completes the collection.
    ''' </summary>
    Public Function aplicaCuentaCorriente(ByVal importe As Decimal) As Boolean

        Dim frm As New CobroCliente

        ' Texto and Nuevo run before any field is filled, so that what they set up does not
        ' overwrite the values copied in below.
        frm.Texto()
        frm.Nuevo()

        frm.TextBox2.Text = Me.TextBox11.Text
        frm.TextBox2.Tag = Me.TextBox11.Tag
        frm.Label9.Text = Me.Label30.Text
        frm.TextBox3.Text = Me.TextBox2.Text
        frm.TextBox3.Tag = Me.TextBox2.Tag
        frm.Label10.Text = Me.Label19.Text
        frm.TextBox4.Text = Me.TextBox3.Text
        frm.TextBox4.Tag = Me.TextBox3.Tag
        frm.Label11.Text = Me.Label20.Text
        frm.TextBox5.Text = Me.TextBox4.Text
        frm.TextBox9.Text = Fecha1.FechaCadena
        frm.TextBox30.Text = Fecha1.FechaCadena
        frm.TextBox6.Text = Me.TextBox6.Text
        frm.TextBox6.Tag = Me.TextBox6.Tag
        frm.Label12.Text = Me.Label21.Text
        ' These implicit conversions from text throw if TxtMoneda1 or TxtMoneda2 is empty or not
        ' numeric.
        Dim cantidad1 As Decimal = Me.TxtMoneda1.Text
        Dim cantidad2 As Decimal = Me.TxtMoneda2.Text
        frm.TxtMoneda25.TextoSQL(cantidad1)
        frm.TxtMoneda26.TextoSQL(cantidad2)
        ' importe is written to TxtMoneda1, TxtMoneda3 and TxtMoneda4 of the target form, so it is
        ' the amount the collection records.
        frm.TxtMoneda1.Text = importe
        frm.TxtMoneda3.Text = importe
        frm.TxtMoneda1.TextoSQL(frm.TxtMoneda1.Text)
        frm.TxtMoneda3.TextoSQL(frm.TxtMoneda3.Text)
        frm.TextBox51.Text = "NC"
        frm.TextBox24.Text = ""
        ' The payment form is looked up by the fixed number "NC". A Tag of 0 means it was not
        ' found. A message is shown, but filling the form continues.
        frm.TextBox51.Tag = funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, EmpCodigo)
        If frm.TextBox51.Tag = 0 Then
            Mensajes("Codigo de forma de cobro no existe...Verifique!!!")
            frm.TextBox51.Focus()
        Else
            frm.TextBox24.Text = funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, EmpCodigo)
        End If
        frm.TextBox50.Text = Me.TextBox6.Text
        frm.TextBox50.Tag = Me.TextBox6.Tag
        frm.TextBox25.Text = Me.Label21.Text

        frm.TxtMoneda5.Text = Me.TxtMoneda1.Text
        frm.TxtMoneda6.Text = Me.TxtMoneda2.Text
        frm.TxtMoneda4.Text = importe
        ' The collector code is found from the vendor number in TextBox13. It then supplies both
        ' the collector number and the trimmed name.
        frm.TextBox10.Tag = funcion.Validar_Tabla("CODCOBRADOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
        frm.TextBox10.Text = funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", frm.TextBox10.Tag, EmpCodigo)
        frm.Label16.Text = funcion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", frm.TextBox10.Tag, EmpCodigo)

        ' These three boxes, normally hidden, are shown and filled with the document fields from
        ' TextBox3, Label20 and TextBox4.
        frm.TextBox26.Visible = True
        frm.TextBox27.Visible = True
        frm.TextBox28.Visible = True
        frm.TextBox26.Text = Me.TextBox3.Text
        frm.TextBox26.Tag = Me.TextBox3.Tag
        frm.TextBox27.Text = Me.Label20.Text
        frm.TextBox28.Text = Me.TextBox4.Text

        frm.cargaFormaPago()
        frm.ShowDialog()


        ' TextBox1 is read before Dispose. A positive value is the only sign used here that the
        ' dialog saved a collection.
        Dim aplicado As Boolean = Val(frm.TextBox1.Text) > 0
        frm.Dispose()
        If aplicado Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Does the same setup as aplicaCuentaCorriente but with CobroAutomaticoCliente, and it saves
    ''' without showing the form. This limits the collection to the sale linked to this return.
    ''' </summary>
    Public Function aplicaCuentaCorrienteAFacturaEspecificada(ByVal importe As Decimal) As Boolean

        Dim frm As New CobroAutomaticoCliente

        frm.Texto()
        frm.Nuevo()

        frm.TextBox2.Text = Me.TextBox11.Text
        frm.TextBox2.Tag = Me.TextBox11.Tag
        frm.Label9.Text = Me.Label30.Text
        frm.TextBox3.Text = Me.TextBox2.Text
        frm.TextBox3.Tag = Me.TextBox2.Tag
        frm.Label10.Text = Me.Label19.Text
        frm.TextBox4.Text = Me.TextBox3.Text
        frm.TextBox4.Tag = Me.TextBox3.Tag
        frm.Label11.Text = Me.Label20.Text
        frm.TextBox5.Text = Me.TextBox4.Text
        frm.TextBox9.Text = Fecha1.FechaCadena
        frm.TextBox30.Text = Fecha1.FechaCadena
        frm.TextBox6.Text = Me.TextBox6.Text
        frm.TextBox6.Tag = Me.TextBox6.Tag
        frm.Label12.Text = Me.Label21.Text
        Dim cantidad1 As Decimal = Me.TxtMoneda1.Text
        Dim cantidad2 As Decimal = Me.TxtMoneda2.Text
        frm.TxtMoneda25.TextoSQL(cantidad1)
        frm.TxtMoneda26.TextoSQL(cantidad2)
        frm.TxtMoneda1.Text = importe
        frm.TxtMoneda3.Text = importe
        frm.TxtMoneda1.TextoSQL(frm.TxtMoneda1.Text)
        frm.TxtMoneda3.TextoSQL(frm.TxtMoneda3.Text)
        frm.TextBox51.Text = "NC"
        frm.TextBox24.Text = ""
        frm.TextBox51.Tag = funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, EmpCodigo)
        If frm.TextBox51.Tag = 0 Then
            Mensajes("Codigo de forma de cobro no existe...Verifique!!!")
            frm.TextBox51.Focus()
        Else
            frm.TextBox24.Text = funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, EmpCodigo)
        End If
        frm.TextBox50.Text = Me.TextBox6.Text
        frm.TextBox50.Tag = Me.TextBox6.Tag
        frm.TextBox25.Text = Me.Label21.Text


        frm.TxtMoneda5.Text = Me.TxtMoneda1.Text
        frm.TxtMoneda6.Text = Me.TxtMoneda2.Text
        frm.TxtMoneda4.Text = importe
        frm.TextBox10.Tag = funcion.Validar_Tabla("CODCOBRADOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
        frm.TextBox10.Text = funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", frm.TextBox10.Tag, EmpCodigo)
        frm.Label16.Text = funcion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", frm.TextBox10.Tag, EmpCodigo)

        frm.TextBox26.Visible = True
        frm.TextBox27.Visible = True
        frm.TextBox28.Visible = True
        frm.TextBox26.Text = Me.TextBox3.Text
        frm.TextBox26.Tag = Me.TextBox3.Tag
        frm.TextBox27.Text = Me.Label20.Text
        frm.TextBox28.Text = Me.TextBox4.Text

        frm.cargaFormaPago()
        ' The linked sale code is placed in TextBox1.Tag before cargaFacturasAplicadas. This is
        ' the only difference from aplicaAutomatico, and it ties the load to that sale.
        frm.TextBox1.Tag = TextBox7.Tag
        frm.cargaFacturasAplicadas()
        ' Grabar is called directly, so the user never sees or edits the collection. Success is
        ' judged from TextBox1, as in the other helpers.
        frm.Grabar()

        Dim aplicado As Boolean = Val(frm.TextBox1.Text) > 0
        frm.Dispose()
        If aplicado Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Fills and saves a CobroAutomaticoCliente form with no dialog, like
    ''' aplicaCuentaCorrienteAFacturaEspecificada. It does not set TextBox1.Tag, so the documents
    ''' loaded depend only on what the target form sets up itself.
    ''' </summary>
    Public Function aplicaAutomatico(ByVal importe As Decimal) As Boolean

        Dim frm As New CobroAutomaticoCliente

        frm.Texto()
        frm.Nuevo()

        frm.TextBox2.Text = Me.TextBox11.Text
        frm.TextBox2.Tag = Me.TextBox11.Tag
        frm.Label9.Text = Me.Label30.Text
        frm.TextBox3.Text = Me.TextBox2.Text
        frm.TextBox3.Tag = Me.TextBox2.Tag
        frm.Label10.Text = Me.Label19.Text
        frm.TextBox4.Text = Me.TextBox3.Text
        frm.TextBox4.Tag = Me.TextBox3.Tag
        frm.Label11.Text = Me.Label20.Text
        frm.TextBox5.Text = Me.TextBox4.Text
        frm.TextBox9.Text = Fecha1.FechaCadena
        frm.TextBox30.Text = Fecha1.FechaCadena
        frm.TextBox6.Text = Me.TextBox6.Text
        frm.TextBox6.Tag = Me.TextBox6.Tag
        frm.Label12.Text = Me.Label21.Text
        Dim cantidad1 As Decimal = Me.TxtMoneda1.Text
        Dim cantidad2 As Decimal = Me.TxtMoneda2.Text
        frm.TxtMoneda25.TextoSQL(cantidad1)
        frm.TxtMoneda26.TextoSQL(cantidad2)
        frm.TxtMoneda1.Text = importe
        frm.TxtMoneda3.Text = importe
        frm.TxtMoneda1.TextoSQL(frm.TxtMoneda1.Text)
        frm.TxtMoneda3.TextoSQL(frm.TxtMoneda3.Text)
        frm.TextBox51.Text = "NC"
        frm.TextBox24.Text = ""
        frm.TextBox51.Tag = funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, EmpCodigo)
        If frm.TextBox51.Tag = 0 Then
            Mensajes("Codigo de forma de cobro no existe...Verifique!!!")
            frm.TextBox51.Focus()
        Else
            frm.TextBox24.Text = funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, EmpCodigo)
        End If
        frm.TextBox50.Text = Me.TextBox6.Text
        frm.TextBox50.Tag = Me.TextBox6.Tag
        frm.TextBox25.Text = Me.Label21.Text

        frm.TxtMoneda5.Text = Me.TxtMoneda1.Text
        frm.TxtMoneda6.Text = Me.TxtMoneda2.Text
        frm.TxtMoneda4.Text = importe
        frm.TextBox10.Tag = funcion.Validar_Tabla("CODCOBRADOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
        frm.TextBox10.Text = funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", frm.TextBox10.Tag, EmpCodigo)
        frm.Label16.Text = funcion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", frm.TextBox10.Tag, EmpCodigo)

        frm.TextBox26.Visible = True
        frm.TextBox27.Visible = True
        frm.TextBox28.Visible = True
        frm.TextBox26.Text = Me.TextBox3.Text
        frm.TextBox26.Tag = Me.TextBox3.Tag
        frm.TextBox27.Text = Me.Label20.Text
        frm.TextBox28.Text = Me.TextBox4.Text

        frm.cargaFormaPago()
        ' cargaFacturasAplicadas must run after cargaFormaPago and the field copies, and before
        ' Grabar, so that the save has its list of documents to apply against.
        frm.cargaFacturasAplicadas()
        frm.Grabar()

        Dim aplicado As Boolean = Val(frm.TextBox1.Text) > 0
        frm.Dispose()
        If aplicado Then
            Return True
        Else
            Return False
        End If

    End Function


End Class
End Namespace
