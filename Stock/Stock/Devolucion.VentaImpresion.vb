' Loads the detail lines of a referenced sale into an in-memory table, prints the return on a
' chosen printer, and applies the returned amount to the customer's current account.
' CargarDetalleVenta opens the reader drVentas, MakeTableVenta builds a fresh detVentas, and
' MakeDataSetVenta copies each record into it. Every amount passes through the txtPrecio box to
' take its decimal format. Aplicacion decides how the amount is applied, using existeVenta and the
' balances totalsaldo and totalsaldofactura, which it reads right after calling saldocliente or
' saldofactura. On closing, the window state and two colors are written back to an XML settings
' file next to the executable.
Imports System.Xml
Imports System.IO
Imports Funcion
Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Namespace stock
Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Color1 and Color2 are saved on closing under the keys DevolucionColor1 and DevolucionColor2
    ''' of the XML settings.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Reader for the printer lookup in ImprimirComprobante; its inner Finally closes it.
    ''' </summary>
    Private dr As SqlDataReader
    ''' <summary>
    ''' Reader over the sale detail. MakeDataSetVenta reads its current record, so Read must have
    ''' returned True first; CargarDetalleVenta closes it.
    ''' </summary>
    Private drVentas As SqlDataReader
    Dim precioventalista As Decimal
    ''' <summary>
    ''' Upper limit for the return quantity checked in TxtMoneda3_Validated; the check runs only
    ''' while encontro is 1.
    ''' </summary>
    Dim canventa As Decimal
    Dim encontro As Integer
    ''' <summary>
    ''' Code of the sale being returned. It selects the detail rows, and a value above 0 sends
    ''' Aplicacion down the invoice path.
    ''' </summary>
    Dim existeVenta As Long
    ''' <summary>
    ''' Passed as the last decimal-places argument when the report data set is built.
    ''' </summary>
    Dim candecimales As Integer
    ''' <summary>
    ''' Customer pending balance, compared in Aplicacion with the amount times quote 1.
    ''' </summary>
    Dim totalsaldo As Decimal
    ''' <summary>
    ''' Pending balance of the linked sale, used the same way on the invoice path of Aplicacion.
    ''' </summary>
    Dim totalsaldofactura As Decimal

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label

    ''' <summary>
    ''' Rebuilds detVentas from scratch for existeVenta and appends one row per detail record. A
    ''' failure while reading shows the exception text, and the rows loaded before the error stay in
    ''' the table.
    ''' </summary>
    Public Sub CargarDetalleVenta()

        drVentas = sentVentas.drDetalle(existeVenta)
        ' Must run before the loop, because MakeDataSetVenta writes to the new table by column
        ' name.
        MakeTableVenta()
        Try
            Do While drVentas.Read
                MakeDataSetVenta()
            Loop
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' In Finally, so the reader is closed whether the loop ends normally or by an
            ' exception.
            drVentas.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Creates a new detVentas with eleven columns. Only the product and currency codes are typed
    ''' Long. All the others are String, because they hold the text that txtPrecio produces after
    ''' formatting.
    ''' </summary>
    Private Sub MakeTableVenta()
        Dim dcIva As DataColumn
        Dim dcCantidad As DataColumn
        Dim dcDescuento As DataColumn

        detVentas = New DataTable("detVentas")

        Dim column As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim columnMoneda As DataColumn = New DataColumn("CodMoneda", GetType(Long))
        dcCantidad = New DataColumn("Cantidad", GetType(String))
        Dim preciobruto As DataColumn = New DataColumn("UltimoCosto", GetType(String))
        Dim precioneto As DataColumn = New DataColumn("Costopromedio", GetType(String))
        Dim precioventabruto As DataColumn = New DataColumn("Precioventabruto", GetType(String))
        Dim precioventaneto As DataColumn = New DataColumn("Precioventaneto", GetType(String))
        ' This local only defines a column; the form field of the same name is not touched here.
        Dim precioventalista As DataColumn = New DataColumn("Precioventalista", GetType(String))
        dcIva = New DataColumn("PorIva", GetType(String))
        dcDescuento = New DataColumn("PorDesc", GetType(String))
        'Comisiones
        Dim porcenCom As DataColumn = New DataColumn("Porcencomi", GetType(String))

        detVentas.Columns.Add(column)
        detVentas.Columns.Add(columnMoneda)
        detVentas.Columns.Add(dcCantidad)
        detVentas.Columns.Add(precioventabruto)
        detVentas.Columns.Add(precioventaneto)

        detVentas.Columns.Add(precioventalista)

        detVentas.Columns.Add(precioneto)
        detVentas.Columns.Add(preciobruto)
        detVentas.Columns.Add(dcIva)
        detVentas.Columns.Add(dcDescuento)
        detVentas.Columns.Add(porcenCom)
    End Sub

    ''' <summary>
    ''' Appends one row for the current drVentas record. For each numeric value, the decimal places
    ''' are set on txtPrecio, the raw value is assigned, TextoSQL reformats it, and the resulting
    ''' Text is stored. The decimal setting must be in place before the value is assigned.
    ''' </summary>
    Private Sub MakeDataSetVenta()
        Dim NewRow1 As DataRow
        Dim Existeproducto As Boolean
        Dim CantidadCheckAux As Decimal
        Dim i As Integer
        ' i is the 1-based position of the new row, so Rows(i - 1) is the row just added; with 3
        ' rows already present, i is 4 and the row at index 3 is written.
        i = detVentas.Rows.Count + 1
        NewRow1 = detVentas.NewRow()
        detVentas.Rows.Add(NewRow1)
        detVentas.Rows(i - 1).Item("CodProducto") = drVentas.Item("codproducto")
        'cargar la cantidad
        txtPrecio.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        txtPrecio.Text = drVentas.Item("cantidadventa")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(i - 1).Item("Cantidad") = txtPrecio.Text
        'cargar el IVa
        txtPrecio.Text = drVentas.Item("Iva")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(i - 1).Item("PorIva") = txtPrecio.Text
        'cargar el descuento
        txtPrecio.Text = drVentas.Item("Desc")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(i - 1).Item("PorDesc") = txtPrecio.Text
        txtPrecio.Text = drVentas.Item("Porcencomi")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(i - 1).Item("Porcencomi") = txtPrecio.Text
        detVentas.Rows(i - 1).Item("CodMoneda") = drVentas.Item("CodMoneda")
        ' The sale header's currency and quotes load only while GroupBox2 is enabled. Disabling it
        ' at the end makes this block run for the first detail row only.
        If GroupBox2.Enabled = True Then
            'Monedas--------------------------------------
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", drVentas.Item("CODVENTA"), EmpCodigo)
            TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
            ' Runs after the currency code is stored in TextBox6.Tag and before the two quotes are
            ' loaded and reformatted.
            DecimalCotizacion()
            DecimalMoneda()
            'Cambia la cotizacion y se mantiene
            TxtMoneda1.Text = sentFuncion.Descripcion_Tabla("COTIZACION1", "VENTAS", "CODVENTA", drVentas.Item("CODVENTA"), EmpCodigo)
            TxtMoneda2.Text = sentFuncion.Descripcion_Tabla("COTIZACION2", "VENTAS", "CODVENTA", drVentas.Item("CODVENTA"), EmpCodigo)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            ' Locks the currency controls and also acts as the run-once flag for this block.
            GroupBox2.Enabled = False
        End If
        'chequear si los decimales son 0 o 2
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", drVentas.Item("CODMONEDA"), EmpCodigo) = 1 Then
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            txtPrecio.TxtMonedaDecimales = 0
        End If
        txtPrecio.Text = drVentas.Item("precioventabruto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        ' The lowercase name still finds the column "Precioventabruto", because DataTable falls
        ' back to a case-insensitive lookup when no exact-case column exists.
        detVentas.Rows(i - 1).Item("precioventabruto") = txtPrecio.Text

        'cargar el precio neto
        txtPrecio.Text = drVentas.Item("precioventaneto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(i - 1).Item("precioventaneto") = txtPrecio.Text

        'cargar el precio de lista
        txtPrecio.Text = drVentas.Item("precioventalista")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(i - 1).Item("precioventalista") = txtPrecio.Text
        ' The cost columns reuse the decimal setting chosen for the prices of this row's currency.
        txtPrecio.Text = drVentas.Item("costoultimo")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(i - 1).Item("UltimoCosto") = txtPrecio.Text
        txtPrecio.Text = drVentas.Item("Costopromedio")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(i - 1).Item("Costopromedio") = txtPrecio.Text

    End Sub

    ''' <summary>
    ''' Opens ElriVo.xml from the executing assembly's folder and walks the add entries under
    ''' configuration/Usuario. The entry with key Devolucion gets 1 if the form is maximized,
    ''' otherwise 0; the two color entries get Color1 and Color2. The document is then saved over
    ''' the same file.
    ''' </summary>
    Private Sub Devolucion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim oExeAssembly As Assembly
        Dim sExePath As String
        Dim sAux As String

        oExeAssembly = System.Reflection.Assembly.GetExecutingAssembly
        sExePath = oExeAssembly.Location
        sAux = sExePath
        sAux = Path.GetDirectoryName(sExePath)
        Dim fi As New FileInfo(sAux & "\ElriVo.xml")
        Dim doc As New XmlDocument

        doc.Load(fi.FullName)
        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            ' Only add elements are matched; any other child node of Usuario is skipped.
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Devolucion" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = 1
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = 0
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "DevolucionColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "DevolucionColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        doc.Save(fi.FullName)
    End Sub


    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Fills in the search settings before the dialog opens: key column CODDEVOLUCION, shown number
    ''' NUMDEVOLUCION, and the return date formatted dd/mm/yyyy by SQL Server style 103. On OK, the
    ''' chosen code is placed in TextBox1 and bound, and then the detail is loaded. The dialog is
    ''' disposed in both outcomes.
    ''' </summary>
    Public Sub BuscarXNumero()
        Dim sentBuscadorCodigo As BuscarCodigo
        Dim sentFuncion As Funcion.Funcion
        Dim Result As parametros

        sentBuscadorCodigo = New BuscarCodigo
        sentFuncion = New Funcion.Funcion
        '
        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = "CODDEVOLUCION"
        DescripcionBus = "NUMDEVOLUCION"
        NumCodigoBus = "CONVERT(VARCHAR(10), FECHADEVOLUCION, 103)"
        NombretablaBus = "DEVOLUCION"
        sentBuscadorCodigo.Text = "Ventas"
        sentBuscadorCodigo.ordenCodigo.Text = "Fecha"
        sentBuscadorCodigo.ShowDialog()
        '
        If sentBuscadorCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Result = sentBuscadorCodigo.ResultadoBusqueda
            TextBox1.Text = Result.CodBuscar
            ' CLng throws if the returned code is not numeric.
            AsignarDataBindsBuscar(CLng(Result.CodBuscar))
            ' Set before CargarDetalle runs.
            CargarDatos = True
            CargarDetalle()
        End If

        sentBuscadorCodigo.Dispose()
    End Sub
    ''' <summary>
    ''' An entered quantity equal to canventa passes; only a larger one is rejected. With canventa
    ''' 5, the value 5 is accepted and 5.5 is rejected. A rejected value is left in the box, and
    ''' focus goes back to it.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        'cantidad a devolver
        Dim cantidadesActuales As Decimal
        'validar que no sobrepase la cantidad vendida
        If encontro = 1 Then
            ' Converting an empty box to Decimal throws an InvalidCastException.
            cantidadesActuales = TxtMoneda3.Text
            If cantidadesActuales > (canventa) Then
                Mensaje("La cantidad ingresada es mayor al saldo")
                TxtMoneda3.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' On a Yes answer, looks up the printer for TextBox3.Tag, this machine's IP, the company and
    ''' the branch; if several rows come back, the last one wins. Lookup errors are swallowed.
    ''' nomImpresora is not cleared first, so if the lookup yields nothing, an earlier value stays.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim necesariaRetencion As Boolean
        Dim objRet As frmMensaje = New frmMensaje
        '
        objRet.lblMensaje.Text = "Desea imprimir este Comprobante"
        objRet.ShowDialog()
        If objRet.DialogResult = Windows.Forms.DialogResult.Yes Then
            Try
                ' The outer Try covers a failure of the lookup call itself; the inner one covers
                ' the reading.
                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquinaImp, EmpCodigo, SucCodigo)
                Try
                    Do While dr.Read()
                        nomImpresora = dr!impresora
                    Loop
                Catch
                Finally
                    dr.Close()
                End Try
            Catch
            End Try

            ' With no printer name, printing is abandoned after a message.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                Exit Sub
            End If
            PrintReport(nomImpresora)
        End If
        objRet.Dispose()
    End Sub
    ''' <summary>
    ''' Applies 350-twip margins on all sides (1440 twips per inch, so 350/1440 is about 0.243
    ''' inch), attaches the data from ImpDevolucion, and prints directly. The arguments are 1 copy,
    ''' not collated, and pages 0 to 0, which means every page.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        Dim pageMargins As CrystalDecisions.Shared.PageMargins

        Dim myReport As New impDevolucion

            ' We take the default page margins that were stored in the crystal report
            pageMargins = myReport.PrintOptions.PageMargins

            ' 350 TWIPS = approximately .24 inch
            pageMargins.bottomMargin = 350
            pageMargins.leftMargin = 350
            pageMargins.rightMargin = 350
            pageMargins.topMargin = 350

            ' Here we apply the new margins of .24 inch to the report when it prints from the client machine.
        myReport.PrintOptions.ApplyPageMargins(pageMargins)

        myReport.SetDataSource(ImpDevolucion())

        myReport.PrintOptions.PrinterName = printerName

        ' This one line prints it automatically.. 
        myReport.PrintToPrinter(1, False, 0, 0)
        ' Close and then Dispose release the report document after printing.
        myReport.Close()
        myReport.Dispose()

    End Sub
    ''' <summary>
    ''' Builds the path to DsBalance.xsd from the application path. If that path ends in "bin", it
    ''' drops the last four characters, the separator and "bin": "C:\App\bin" becomes "C:\App". It
    ''' then asks Informes for the return data set, using the return number in TextBox1.
    ''' </summary>
    Public Function ImpDevolucion() As DataSet
        Dim sentInforme As SentInformes.Informes
        Dim sentFrmInf As VerInformes
        Dim sSQL As String
        Dim sRutaXSD As String
        Dim sentFuncionSis As Funcion.Sistema

        sentFuncionSis = New Funcion.Sistema
        sentInforme = New SentInformes.Informes
        sentFrmInf = New VerInformes

        sRutaXSD = sentFuncionSis.AppPath(False)
        Try
            Dim nombre As String
            ' A path shorter than three characters makes Substring throw; the Try has no Catch, so
            ' the exception leaves the function.
            nombre = sRutaXSD.Substring(sRutaXSD.Length - 3, 3)
            If nombre = "bin" Then
                sRutaXSD = sRutaXSD.Substring(0, sRutaXSD.Length - 4)

            End If
        Finally
        End Try
        sRutaXSD = sRutaXSD & "\DsBalance.xsd"

        ' Val takes the leading digits of the text, so "123abc" gives 123 and non-numeric text
        ' gives 0.
        Return sentInforme.ImpDevolucion(sRutaXSD, EmpCodigo, EmpDescripcion, _
        SucCodigo, SucDescripcion, Val(TextBox1.Text), CANDECIMALESIMPORTE, candecimales)

    End Function
    ''' <summary>
    ''' Scrolling the grid moves focus out of it: to TextBox9 while saving is enabled, otherwise to
    ''' cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Returns whether the return amount was applied. importe is the amount converted by quote 1,
    ''' and the balances are compared against it. Any part applied is divided back by quote 1. With
    ''' a linked sale, a current-account sale is applied to that invoice and any other sale offers
    ''' an advance receipt. Without a sale, the customer's overall balance is used. Declining a
    ''' prompt skips every application call and reaches the final Return True.
    ''' </summary>
    Public Function Aplicacion() As Boolean
        Dim importeAAplicar As Decimal
        Dim importeAAplicarACuenta As Decimal
        Dim ImporteCobrar As Decimal
        Dim lRecActual As Long
        Dim iCtaCte As Integer
        Dim iAnticipo As Integer
        Dim importe As Decimal
        '
        importe = TxtMoneda12.Text * TxtMoneda1.Text
        '
        If existeVenta > 0 Then
            'aplica devolucion
            iCtaCte = sentFuncion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", existeVenta, EmpCodigo)
            ' A MODALIDADPAGO of 1 selects the current-account path; any other value offers an
            ' advance receipt instead.
            If iCtaCte = 1 Then
                Using objFrmMen As frmMensaje = New frmMensaje
                objFrmMen.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
                objFrmMen.ShowDialog()
                If objFrmMen.DialogResult = Windows.Forms.DialogResult.Yes Then
                    saldofactura()
                    If totalsaldofactura > 0 Then
                        ' The comparison is strict. With importe 700, an invoice balance of 490
                        ' and quote 7, the else branch applies 490 / 7 = 70 to the invoice and 210
                        ' / 7 = 30 as a receipt on account. If importe equals the balance, the
                        ' else branch applies it whole and makes no receipt.
                        If importe < totalsaldofactura Then
                            'cancela el total del importe
                            importeAAplicar = TxtMoneda12.Text
                            If aplicaCuentaCorrienteAFacturaEspecificada(importeAAplicar) = True Then
                                Mensaje("La Devolución se ha aplicado correctamente!")
                                Return True
                            Else
                                Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If

                        Else
                            importeAAplicar = totalsaldofactura / TxtMoneda1.Text
                            '
                            If aplicaCuentaCorrienteAFacturaEspecificada(importeAAplicar) = True Then
                                If importe > totalsaldofactura Then

                                    importeAAplicarACuenta = (importe - totalsaldofactura) / TxtMoneda1.Text
                                    '
                                    If aplicaReciboaCuenta(importeAAplicarACuenta) = True Then
                                        Mensaje("La Devolución se ha aplicado correctamente!")
                                        Return True
                                    Else
                                        Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                                        Return False
                                    End If

                                Else

                                    Mensaje("La Devolución se ha aplicado correctamente!")
                                    Return True
                                End If
                            Else
                                Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                                Return False

                            End If
                        End If

                    Else
                        ' A zero or negative invoice balance sends the whole amount to a receipt
                        ' on account.
                        importeAAplicarACuenta = TxtMoneda12.Text
                        '
                        If aplicaReciboaCuenta(importeAAplicarACuenta) = True Then

                            Mensaje("La Devolución se ha aplicado correctamente!")
                            Return True
                        Else
                            Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                            Return False
                        End If
                    End If
                End If
                End Using

            Else
                Using objFrmMen1 As frmMensaje = New frmMensaje
                objFrmMen1.lblMensaje.Text = "Se genera Recibo de Anticipo?"
                objFrmMen1.ShowDialog()
                If objFrmMen1.DialogResult = Windows.Forms.DialogResult.Yes Then
                    '
                    importeAAplicarACuenta = TxtMoneda12.Text
                    '
                    If aplicaReciboaCuenta(importeAAplicarACuenta) = True Then

                        Mensaje("La Devolución se ha aplicado correctamente!")
                        Return True
                    Else
                        Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                        Return False
                    End If
                End If
                End Using
            End If
        Else
            Dim objFrmMen As frmMensaje = New frmMensaje
            objFrmMen.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
            objFrmMen.ShowDialog()
            If objFrmMen.DialogResult = Windows.Forms.DialogResult.Yes Then
                'verifica cuantos importes tiene el cliente
                saldocliente()
                If totalsaldo > 0 Then
                    ' Unlike the invoice path, this test uses <=, so an amount equal to the
                    ' balance goes whole through the first branch.
                    If importe <= totalsaldo Then
                        'cancela
                        importeAAplicar = TxtMoneda12.Text
                        ' A form Tag of "AplicaciónFactura" applies through the collection form;
                        ' any other Tag uses aplicaAutomatico.
                        If Me.Tag = "AplicaciónFactura" Then
                            If aplicaCuentaCorriente(importeAAplicar) = True Then
                                Mensaje("La Devolución se ha aplicado correctamente!")
                                Return True
                            Else
                                Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        Else
                            '
                            If aplicaAutomatico(importeAAplicar) Then
                                Mensaje("La Devolución se ha aplicado correctamente!")
                                Return True
                            Else
                                Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        End If

                    Else

                        ' Example: importe 700, totalsaldo 490 and quote 7 give 70 applied to the
                        ' balance and then 30 on account.
                        importeAAplicar = totalsaldo / TxtMoneda1.Text
                        If Me.Tag = "AplicaciónFactura" Then
                            If aplicaCuentaCorriente(importeAAplicar) = True Then
                                ' totalsaldo and the leftover are both divided by quote 1.
                                ' Both amounts must stay in the same units as the
                                ' invoice path.
                                importeAAplicar = (importe - totalsaldo) / TxtMoneda1.Text
                                If aplicaReciboaCuenta(importeAAplicar) = True Then
                                    Mensaje("La Devolución se ha aplicado correctamente!")
                                    Return True
                                Else
                                    Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                                    Return False
                                End If

                            Else
                                Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                                Return False
                            End If
                        Else
                            If aplicaAutomatico(importeAAplicar) = True Then
                                importeAAplicar = (importe - totalsaldo) / TxtMoneda1.Text
                                If aplicaReciboaCuenta(importeAAplicar) = True Then
                                    Mensaje("La Devolución se ha aplicado correctamente!")
                                    Return True
                                Else
                                    Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                                    Return False
                                End If
                            Else

                                Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                                Return False

                            End If
                        End If

                    End If
                Else
                    ' With no pending balance, the whole amount becomes a receipt on account.
                    importeAAplicarACuenta = TxtMoneda12.Text
                    '
                    If aplicaReciboaCuenta(importeAAplicarACuenta) = True Then
                        Mensaje("Este Cliente no tiene saldo pendiente en Cuenta Corriente... se creará un recibo a cuenta")
                        Return True
                    Else
                        Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                        Return False
                    End If


                End If
            End If
            objFrmMen.Dispose()

        End If
        Return True
    End Function

    ''' <summary>
    ''' Opens a new CobroCliente, calls Nuevo, and then copies the customer, document, currency and
    ''' quotes from this form into it. The amount goes to its amount boxes, and the collector comes
    ''' from the customer record. Success is judged after the dialog closes: a TextBox1 value above
    ''' 0 counts as a saved collection, so an empty box gives False.
    ''' </summary>
    Function aplicaCuentaCorriente(ByVal importe As Decimal) As Boolean
        Dim ObjCobro As CobroCliente
        Dim codMonedaAct As Decimal
        Dim Cotizacion1 As Decimal
        Dim Cotizacion2 As Decimal
        ObjCobro = New CobroCliente
        ObjCobro.Nuevo()
        ObjCobro.TextBox2.Text = TextBox11.Text
        ObjCobro.TextBox2.Tag = TextBox11.Tag
        ObjCobro.Label9.Text = Label30.Text
        ObjCobro.TextBox3.Text = TextBox2.Text
        ObjCobro.TextBox3.Tag = TextBox2.Tag
        ObjCobro.Label10.Text = Label19.Text
        ObjCobro.TextBox4.Text = TextBox3.Text
        ObjCobro.TextBox4.Tag = TextBox3.Tag
        ObjCobro.Label11.Text = Label20.Text
        ObjCobro.TextBox5.Text = TextBox4.Text
        ObjCobro.TextBox9.Text = TextBox5.Text
        ObjCobro.TextBox30.Text = TextBox5.Text
        'moneda cliente
        ObjCobro.TextBox6.Text = TextBox6.Text
        ObjCobro.TextBox6.Tag = TextBox6.Tag
        ObjCobro.Label12.Text = Label21.Text
        'cotizacion moneda
        codMonedaAct = TxtMoneda1.Text
        Cotizacion1 = TxtMoneda2.Text
        ObjCobro.TxtMoneda25.TextoSQL(codMonedaAct)
        ObjCobro.TxtMoneda26.TextoSQL(Cotizacion1)
        ObjCobro.TxtMoneda1.Text = importe
        ObjCobro.TxtMoneda3.Text = importe
        ObjCobro.TextBox51.Text = "NC"
        ObjCobro.TextBox24.Text = ""
        ' The payment form "NC" is resolved to its code. A result of 0 means it was not found; a
        ' message is shown, but the setup continues.
        ObjCobro.TextBox51.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", ObjCobro.TextBox51.Text, EmpCodigo)
        If ObjCobro.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            ObjCobro.TextBox51.Focus()
        Else
            ObjCobro.TextBox24.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", ObjCobro.TextBox51.Text, EmpCodigo)
        End If

        ObjCobro.TextBox50.Text = TextBox6.Text
        ObjCobro.TextBox50.Tag = TextBox6.Tag
        ObjCobro.TextBox25.Text = Label21.Text
        'cotizacion moneda 
        ObjCobro.TxtMoneda5.Text = TxtMoneda1.Text
        ObjCobro.TxtMoneda6.Text = TxtMoneda2.Text
        ObjCobro.TxtMoneda4.Text = importe
        'agregado
        ObjCobro.TextBox10.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
        ObjCobro.TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", ObjCobro.TextBox10.Tag, EmpCodigo)
        ObjCobro.Label16.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", ObjCobro.TextBox10.Text, EmpCodigo)

        ObjCobro.TextBox26.Visible = True
        ObjCobro.TextBox27.Visible = True
        ObjCobro.TextBox28.Visible = True
        ObjCobro.TextBox26.Text = TextBox3.Text
        ObjCobro.TextBox26.Tag = TextBox3.Tag
        ObjCobro.TextBox27.Text = Label20.Text
        ObjCobro.TextBox28.Text = TextBox4.Text
        ' Runs after every field is filled, and is followed by reformatting both amount boxes
        ' before the dialog opens.
        ObjCobro.cargaFormaPago()
        ObjCobro.TxtMoneda1.TextoSQL(ObjCobro.TxtMoneda1.Text)
        ObjCobro.TxtMoneda3.TextoSQL(ObjCobro.TxtMoneda3.Text)
        ObjCobro.ShowDialog()
        If Val(ObjCobro.TextBox1.Text) > 0 Then
            ObjCobro.Dispose()
            Return True
        End If
        ObjCobro.Dispose()
        Return False
    End Function


End Class
End Namespace
