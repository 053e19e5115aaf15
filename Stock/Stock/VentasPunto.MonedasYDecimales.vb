Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports SentVentasPunto.VentasPunto
Imports SentIva.Iva
Imports SentDetallePc.DetPc
Imports TxtMoneda
Imports FnFE.FuncionFE

Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Checks the RUC check digit. An empty RUC passes, and so does any RUC when codIdentificacion
    ''' is 16. On any failure it shows a message, calls CargarCliente and stops.
    ''' </summary>
    Private Sub ValidarRUC(ByVal ruc As String, ByVal codIdentificacion As Integer)

        Dim dv As String
        Dim dvRUC As String

        ruc = ruc.Trim()
        ' A RUC that is not empty must contain a hyphen that separates the base number from the
        ' check digit.
        If ruc <> "" And (ruc.LastIndexOf("-") = -1 Or ruc.EndsWith("-")) And codIdentificacion <> 16 Then
            Mensaje("El RUC cliente no posee un RUC válido, favor verificar!")
            CargarCliente()
            Exit Sub
        End If

        If ruc <> "" And ruc.LastIndexOf("-") > -1 And codIdentificacion <> 16 Then
            ' Only the one character after the last hyphen is compared. For "80012345-6" the base
            ' is "80012345" and the digit is "6". A RUC ending in a hyphen has nothing to read,
            ' and is rejected by the check above.
            dvRUC = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
            dv = getDV(ruc.Substring(0, ruc.LastIndexOf("-")))

            If (dvRUC <> dv) Then
                Mensaje("El dígito verificador del RUC es incorrecto, favor verificar!")
                CargarCliente()
                Exit Sub
            End If
        End If

    End Sub


    'una vez que se sale el foco 
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        ' Everything below runs only while cmdGrabar is enabled, that is, while a document is
        ' being edited.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
        If cmdGrabar.Enabled = True Then
            If TextBox3.Text <> "" Then


                ' ISNULL turns a missing ELECTRONICO flag into 0, so unflagged types are rejected
                ' the same as non-electronic ones.
                Dim esElectronico As Short = sentFuncion.ExecuteScalar("SELECT ISNULL(ELECTRONICO,0) FROM TIPOCOMPROBANTE WHERE CODEMPRESA = " & Principal.EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "")

                If esElectronico = 0 Then
                    Mensaje("Esta Maquina SOLO puede utilizar comprobantes ELECTRONICOS")
                    TextBox3.Text = ""
                    TextBox4.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If

                'REALIZAMOS EL TEMA DE LAS SECUENCIAS

                numcompro = sentFuncion.ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE CODSUCURSAL= " & TextBox17.Tag & " AND IP = '" & Replace(Principal.IpMaquina, "'", "''") & "' AND D.CODEMPRESA = " & Principal.EmpCodigo & " AND TC.VENTAS = 1 ")
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, Principal.EmpCodigo)


                ' A codcompro of 0 means that number has no TIPOCOMPROBANTE row, so there is no
                ' sequence to draw from.
                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If

                'Aqui validamos que tipo de comprobante es FCON Factura de consignacion
                '                ya que esta no manejamos por timbrado       
                If TextBox3.Text = "FCON" Then
                End If

                'Aqui validamos que tipo de comprobante es FCRE Factura de Credito
                'ya que esta no manejamos por timbrado
                If TextBox3.Text = "FCRE" Then
                End If


                '********************************************************************************************
                '22/06/2005
                '********************************************************************************************

                'comprobacion de si es credito 
                'esto es para validar que cambia cuando se selecciona 
                'el cambio entre la facturacion al contado y al credito son paralelos 

                If RadioButton1.Checked = True Then
                    ' TextBox13 holds "0" when RadioButton1 is checked and "1" otherwise.
                    TextBox13.Text = "0"
                Else
                    TextBox13.Text = "1"
                End If

                Principal.nomImpresora = ""

                ' NroTimbrado is cleared before reading, so the check below fires when Ultimo
                ' returns no row.
                NroTimbrado = ""
                Label69.Text = ""
                Label70.Text = "No Timbrado:"

                Try
                    ' The outer Catch swallows any error from Ultimo. The inner Finally closes the
                    ' reader even when a read fails.
                    dr = sentdetpc.Ultimo(codcompro, Principal.IpMaquina, Principal.EmpCodigo, TextBox17.Tag)

                    Try

                        While dr.Read
                            ' The next number is the stored last number plus one. If several rows
                            ' come back, the last row read wins.
                            numero = dr("ultimo") + 1

                            Principal.nomImpresora = dr("impresora")

                            '*********************************************************************
                            '18/04/2006
                            '*********************************************************************
                            'aqui guardamos el numero de timbrado
                            NroTimbrado = dr("nrotimbrado")
                            Label76.Text = dr("nrotimbrado")
                            '*********************************************************************
                            '26/03/2007
                            serie = dr("SERIE")
                            ' A DBNull in any of these columns throws and is swallowed, and fields
                            ' read before it keep their values.
                            inicioValidezTimbrado = dr("INICIOVALIDEZTIMBRADO")
                            '**************************************************

                            TextBox4.Text = numero

                        End While

                    Catch
                    Finally
                        dr.Close()
                    End Try

                Catch
                End Try

                '*********************************************************************
                '18/04/2006
                If inicioValidezTimbrado = "" Then
                    ' The stamp's start date is required, because the date comparison below parses
                    ' it with CDate.
                    Mensaje("El comprobante no cuenta con una fecha de Inicio")
                    TextBox3.Focus()
                    Exit Sub
                End If

                If NroTimbrado = "" Then
                    Mensaje("El comprobante no cuenta con TIMBRADO definido")
                    TextBox3.Focus()
                    Exit Sub
                End If

                ' The full number is IpMaquinaSuc, then PuntoExpedicion, then the sequence padded
                ' to 7 digits. For example "001" & "002" & "45" gives "0010020000045".
                TextBox4.Text = Principal.IpMaquinaSuc & Principal.PuntoExpedicion & TextBox4.Text.PadLeft(7, "0"c)

                If TextBox4.Text = "" Then
                    Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & Principal.IpMaquina & " !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If

                'validacion de las facturas
                '*********************************************************************
                '26/03/2007
                If (CDate(TextBox5.Text.Trim()) < CDate(inicioValidezTimbrado)) And inicioValidezTimbrado <> "" Then
                    If (CDate(TextBox5.Text.Trim()) > CDate(inicioValidezTimbrado)) And inicioValidezTimbrado <> "" Then

                        MsgBox("La fecha de este comprobante es MENOR a su fecha de inicio de validez, " & vbCrLf & " favor verificar el mismo", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ATENCIÓN")
                        TextBox4.Text = ""
                        TextBox3.Focus()
                        Exit Sub
                    End If
                End If
            End If

            ' GroupBox4 is disabled only when this path is reached, including when TextBox3 is
            ' empty. Every early Exit Sub above leaves it enabled.
            GroupBox4.Enabled = False


        End If

    End Sub

    ''' <summary>
    ''' Rejects a number that already exists for this company, document type, branch and stamp
    ''' number. The same number under a different NroTimbrado is accepted.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = True Then

            Dim codigo As Long
            Dim codcomp As Long
            If TextBox4.Text <> "" Then
                codcomp = TextBox3.Tag
                ' The extra filters are appended to the company argument as part of the WHERE
                ' clause. The stamp number is quoted with doubled apostrophes.
                codigo = sentFuncion.Validar_Tabla("codventa", "VentasPunto", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & codcomp & " AND CODSUCURSAL = " & TextBox17.Tag & " AND NROTIMBRADO = '" & Replace(NroTimbrado, "'", "''") & "' ")
                If codigo > 0 Then
                    Mensaje("Número de Comprobante ya Existe.!!!")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled = True Then
            Dim descr As String
            Dim moneda As Long

            Label21.Text = ""
            ' A Tag of 0 means the currency code does not exist.
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
            Else
                descr = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
                Label21.Text = descr

                ' Decimal counts are set before MonedaCotizacion writes the rates into TxtMoneda1
                ' and TxtMoneda2.
                DecimalMoneda()

                DecimalCotizacion()

                MonedaCotizacion()

            End If
        End If
    End Sub

    Private Sub MonedaPredeterminadaDetalle()

        Try
            Dim ds As New DataSet

            ' Loads the currency marked by PRIORIDAD as the default.
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")

            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            ' codmoneda is taken from the Tag just bound, so it follows the first row of the
            ' result.
            codmoneda = TextBox6.Tag

            DecimalCotizacion()

            DecimalMoneda()

            MonedaCotizacion()

        Catch
            ' Any failure leaves the currency empty with a Tag of 0, the same state that
            ' TextBox6_Validated treats as an unknown code.
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try


    End Sub

    Private Sub MonedaPredeterminadaMayorista()

        Try
            'aqui estamos preguntanto si la moneda dolares es la principal
            ' si es as se cargara como moneda principal

            TextBox6.Text = "DL"
            ' The "DL" code is fixed. Its CODMONEDA and description are looked up by that code.
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo)
            codmoneda = TextBox6.Tag
            DecimalCotizacion()

            DecimalMoneda()

            MonedaCotizacion()


        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""

        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Loads the two exchange rates for the selected currency on the date in TextBox5. Each rate
    ''' option carries its value in Tag, and the sale rates are copied into TxtMoneda1 and
    ''' TxtMoneda2.
    ''' </summary>
    Private Sub MonedaCotizacion()
        'En esta funcion recorre de acuerdo al codigo de cotizacion
        'el tag va a ser cargado en la tabla detpc en los 
        'campos de la cotizacion 1 y cotizacion2. 
        'cod moneda es recorrido en la funcion Moneda_Cotizacion
        'desde el clase Moneda_Cotizacion

        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Compra"))

            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            TextBox15.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA2"))

        Catch
        Finally

            ' This runs even after a swallowed error, so a failed load and a missing rate for the
            ' date give the same message.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then

                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")

            End If

        End Try

    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        'En esta funcion recorre de acuerdo al codigo de cotizacion
        'el tag va a ser cargado en la tabla detpc en los 
        'campos de la cotizacion 1 y cotizacion2. 


        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        ' Binding and then clearing copies the first row's rate into the control and leaves the
        ' control unbound.
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))

        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)


    End Sub

    Public Sub CotizacionMonedaProducto()
        'En esta funcion recorre de acuerdo al codigo de cotizacion
        'el tag va a ser cargado en la tabla detpc en los 
        'campos de la cotizacion 1 y cotizacion2.
        'cod moneda es recorrido en la funcion Moneda_Cotizacion
        'desde el clase Moneda_Cotizacion
        Dim ds As New DataSet
        ' Uses the product's currency from TextBox10.Tag, not the document currency.
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)


    End Sub

    ''' <summary>
    ''' A currency with DECIMALES = 0 shows amounts with no decimals. Any other value uses the
    ''' company-wide CANDECIMALESIMPORTE, not the stored count.
    ''' </summary>
    Public Sub DecimalMoneda()

        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)

        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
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
        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales
        TxtMoneda25.TxtMonedaDecimales = canDecimales
        TxtMoneda27.TxtMonedaDecimales = canDecimales

        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp3.TxtMonedaDecimales = canDecimales


        ' The unit price always keeps 5 decimals, whatever the currency.
        txtPrecio.TxtMonedaDecimales = 5

    End Sub

    Public Sub DecimalCotizacion()
        'recorremos para saber si es moneda principal
        'si es moneda principal se recorre la tabla empresa
        ' el campo codmonedaprincipal en el cual se carga
        'el codigo de moneda la cual sera la moneda principal.
        'si es moneda principal entonces recorremos la cantidad 
        'de decimales con la que contara cantidad de decimales
        'guaranies 0 y dolares 2

        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) = True Then

            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda30.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda29.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE

        Else

            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda30.TxtMonedaDecimales = 0
            TxtMoneda29.TxtMonedaDecimales = 0

        End If

    End Sub

    Public Sub DecimalCotizacionProducto()
        'recorremos para saber si es moneda principal
        'si es moneda principal se recorre la tabla empresa
        ' el campo codmonedaprincipal en el cual se carga
        'el codigo de moneda la cual sera la moneda principal.
        'si es moneda principal entonces recorremos la cantidad 
        'de decimales con la que contara cantidad de decimales
        'guaranies 0 y dolares 2

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo) = True Then

            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda33.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE

        Else

            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda33.TxtMonedaDecimales = 0

        End If

    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        'recorremos para saber si es moneda principal
        'si es moneda principal se recorre la tabla empresa
        ' el campo codmonedaprincipal en el cual se carga
        'el codigo de moneda la cual sera la moneda principal.
        'si es moneda principal entonces recorremos la cantidad 
        'de decimales con la que contara cantidad de decimales
        'guaranies 0 y dolares 2

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Principal.EmpCodigo) = True Then

            TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE

        Else

            TxtMoneda24.TxtMonedaDecimales = 0

        End If


    End Sub

    Private Sub IvaPredeterminado()

        Dim ds As DataSet
        Dim Dsiva As DataSet
        Dim moneda As Long

        'Aquí Cargamos los decimales por el codigo de moneda
        Try

            ds = New DataSet
            Dsiva = New DataSet

            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")
            ' The default VAT code is bound into the text. Val turns a missing or non-numeric code
            ' into 0 for the lookup.
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))

            Dsiva = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), Principal.EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", Dsiva, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", Dsiva, "Table.COHEFICIENTE"))

            ' Bindings are cleared after the copy, so the percentage and coefficient stay as
            ' loaded when the binding source changes.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As SqlException
            ' Only SqlException is caught here. Other exceptions reach the caller.
            MsgBox(ex.ToString)
        Finally

            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If

        End Try

    End Sub

    Private Sub OrdenPrioridad()

        Try
            Dim ds As New DataSet

            TextBox14.DataBindings.Clear()
            ds = sentVentasPunto.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", ds, "Table.CODPRIORIDAD"))


        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' An unbound Tag compares equal to 0, so a failed load also produces this message.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try

    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' Outside edit mode a click only sends focus to cmdNuevo.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim grilla As DataGrid = CType(sender, DataGrid)
            Dim info As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)
            ' Linea takes the first-column value of the clicked row. A click outside the rows
            ' gives a negative row, which throws and is swallowed before CargarLinea runs.
            Linea = dgDetalle.Item(info.Row, 0)
            dgDetalle.Select(info.Row)
            CargarLinea()
        Catch
        Finally
            ' Focus returns to TextBox9 whether or not a line was loaded.
            TextBox9.Focus()
        End Try

    End Sub

End Class
End Namespace
