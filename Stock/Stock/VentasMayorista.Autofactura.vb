' Reloads the lines of a base quotation into the sales detail grid and prints the saved invoice
' through a Crystal Reports file. CargarDetallebasePresupuesto reads each detail row into the
' entry text boxes, calls MakeDataSet, then clears the boxes before the next row. Printing starts
' at the auto-print button, which requires a saved voucher number in TextBox1 and looks up the
' printer for this machine. ImprimirAutoComprobante then asks for confirmation and passes the
' printer name to ImpAutofactura. The form-level fields dr, nomImpresora and nombrereport carry
' state between these steps.
Imports Funcion.Sistema
Imports WinPopup.Fecha
Imports System.Data.SqlClient.SqlDataReader
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlCommand
Imports System.Data.SqlClient


Namespace stock
Partial Public Class VentasMayorista
    Inherits System.Windows.Forms.Form

    Public Sub CargarDetallebasePresupuesto()

        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentPresupuesto.drDetalle(Me.codventaBase)
        Me.MakeTable()
        Try
            While dr.Read

                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")

                TxtMoneda3.TextoSQL(dr("CANTIDAD").ToString)
                Dim Cantidad As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO").ToString)
                Dim Pu As Decimal = TxtMoneda4.Text
                ' A positive iva puts the line amount in TxtMoneda6 and zero in TxtMoneda5;
                ' otherwise the reverse, so only one of the two holds the amount.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(dr("IMPORTELINEA").ToString)
                Else
                    TxtMoneda5.TextoSQL(dr("IMPORTELINEA").ToString)
                    TxtMoneda6.Text = 0
                End If

                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.TextoSQL(dr("costoultimo").ToString)
                TxtMoneda28.TextoSQL(dr("costopromedio").ToString)
                TxtMoneda19.TextoSQL(dr("IVA").ToString)
                TxtMoneda29.TextoSQL(dr("DESCUENTO").ToString)
                TxtMoneda21.TextoSQL(dr("DESCUENTO").ToString)
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE").ToString)
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                Me.MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            ' The Finally runs even if a row throws, so the reader is always closed and the grid
            ' style built before the grid is rebound.
            dr.Close()
            MakeDataStyle()
            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    ' Moves the cursor to the last row; with 3 rows, fila is 2 and the current
                    ' cell becomes (2, 0).
                    Dim fila As Integer = detVentas.Rows.Count - 1
                    Dim dc As DataGridCell = New DataGridCell(fila, 0)
                    dgDetalle.CurrentCell = dc
                Else
                    ' With no rows, styles and data source are cleared so the grid keeps nothing
                    ' from an earlier load.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub
    Private Sub TxtMoneda30_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim permitido
        ' Only digits, slash, asterisk, Backspace and Enter pass; any other key sets key to 0 and
        ' is swallowed through e.Handled, while Enter also moves focus to TxtMoneda29.
        permitido = "0123456789/" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"
        If InStr(permitido, Chr(key)) = 0 Then
            key = 0
        Else
            If key = Keys.Enter Then
                TxtMoneda29.Focus()
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmdAutoimpresion_Click(sender As System.Object, e As System.EventArgs) Handles cmdAutoimpresion.Click
        ' An empty TextBox1 means the voucher has not been saved, so nothing is printed.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        nomImpresora = ""
        nombrereport = "impFacturaNuevoFormato2"
        Try
            ' Reads the printer configured for this machine's IP, company and branch; if several
            ' rows return, the last one read wins, and any error is swallowed, leaving
            ' nomImpresora empty.
            dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
            Try
                While dr.Read
                    nomImpresora = dr.Item("impresora")
                End While
            Catch ex As Exception

            Finally
                dr.Close()
            End Try
        Catch ex As Exception

        End Try
        ImprimirAutoComprobante()
    End Sub

    Sub ImpAutofactura(ByVal nomImpresora As String)

        Dim Sistema As New Funcion.Sistema
        Dim Report As New SentInformes.Informes
        Dim Path As String
        Dim ArchivoRpt As String
        Dim cFact As CrystalDecisions.CrystalReports.Engine.ReportDocument

        ' Determinamos la Ruta del Proyecto

        Path = Sistema.AppPath(False)

        Try

            ' When the application path ends in "bin", the last four characters are dropped so the
            ' rpt is found in the parent folder, e.g. "C:\App\bin" becomes "C:\App".
            Dim valor As String = Path.Substring(Path.Length - 3, 3)
            If valor = "bin" Then
                Path = Path.Substring(0, Path.Length - 4)

            End If

        Finally

        End Try


        ArchivoRpt = Path


        ' Path del Archivo Rpt
        ArchivoRpt = ArchivoRpt & "\" & nombrereport & ".rpt"


        ' Generamos una instancia de CrystalReport 
        cFact = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Try

        ' Cargamos el archivo rpt
        cFact.Load(ArchivoRpt)
        ' The xsd path is handed to the report data method together with company, branch, voucher
        ' number and decimal count.
        Path = Path & "\DsBalance.xsd"

        ' Ese DataSet carga su informacion desde el metodo de la class Reporte 
        cFact.SetDataSource(Report.impFacturaNuevoFormato2(Path, EmpCodigo, EmpDescripcion, _
        SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
        cFact.PrintOptions.PrinterName = nomImpresora
        cFact.PrintToPrinter(1, False, 0, 0)
        Finally
            ' Close and Dispose run even when loading or printing throws.
            cFact.Close()
            cFact.Dispose()
        End Try

    End Sub

    Private Sub ImprimirAutoComprobante()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea imprimir este Comprobante"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then

            Mensaje("Imprimiendo formato Factura")
            sino = ""
            ' sino is reset first, and the discount confirmation is asked only when porcen is
            ' above zero.
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            ' The printer lookup is repeated only when no name is known yet; if it still finds
            ' none, a message is shown instead of printing.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception

                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception

                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Call ImpAutofactura(nomImpresora)
            End If
        End If
        ' The dialog is disposed whichever answer was chosen.
        msg.Dispose()

    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub
End Class
End Namespace
