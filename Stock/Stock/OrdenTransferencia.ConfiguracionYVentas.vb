' Loads and saves this form's desktop settings in ElriVo.xml, and fills the detail grid with the
' lines of a sale. Configuraciones reads the window state and two gradient colours from the
' configuration/Usuario entries, and Ventas_Closing writes them back. The colour handler keeps
' Color1 and Color2 ready for that save. DetalleVentas fills the entry controls from each sale
' line, converts the price when the currencies differ, and appends the row. Option Compare Text
' makes every string test here case-insensitive, so "ADD" or "ordencompra" also match.
Option Compare Text

Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace stock
Partial Public Class OrdenTransferencia
	Inherits System.Windows.Forms.Form

    Public Sub Configuraciones()
        'Cargar aqui las opciones de escritorio
        Dim FILE_NAME As String = Assembly.GetExecutingAssembly.Location
        Dim TargetDirectory As String = Path.GetDirectoryName(FILE_NAME)
        ' The file is looked up in the running assembly's folder, the same path Ventas_Closing
        ' rewrites; XmlDocument.Load throws if it is absent, and then no setting is applied.
        Dim xmlFile As New FileInfo(TargetDirectory + "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.Load(xmlFile.FullName)

        'Loop through each child node
        Dim nod As XmlNode
        ' Only "add" children are examined, so comment or other element nodes under Usuario are
        ' skipped.
        For Each nod In xmlDoc("configuration")("Usuario")
            If nod.Name = "add" Then
                'OrdenCompra
                If nod.Attributes.GetNamedItem("key").Value = "OrdenCompra" Then
                    ' Any value other than "1", including "0" or an empty string, leaves the
                    ' window normal.
                    If nod.Attributes.GetNamedItem("value").Value = "1" Then
                        'Maximizar pantalla
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        'Pantalla normal
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                'Colores
                If nod.Attributes.GetNamedItem("key").Value = "OrdenTransferenciaColor1" Then
                    ' An unrecognised name that is not a hex ARGB value gives a colour whose ARGB values are all zero.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nod.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nod.Attributes.GetNamedItem("key").Value = "OrdenTransferenciaColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nod.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reopens the same file and overwrites only entries that already exist, so a missing key is
    ''' never added; the next Configuraciones call then restores what is saved here.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim FILE_NAME As String = Assembly.GetExecutingAssembly.Location
        Dim TargetDirectory As String = Path.GetDirectoryName(FILE_NAME)
        Dim xmlFile As New FileInfo(TargetDirectory + "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument

        xmlDoc.Load(xmlFile.FullName)

        'Loop through each child node
        Dim nod As XmlNode
        For Each nod In xmlDoc("configuration")("Usuario")
            If nod.Name = "add" Then
                'OrdenCompra
                If nod.Attributes.GetNamedItem("key").Value = "OrdenCompra" Then
                    ' A minimized window is also saved as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        nod.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nod.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nod.Attributes.GetNamedItem("key").Value = "OrdenTransferenciaColor1" Then
                    ' Color1 and Color2 are the colour names stored by TopLeftColor_ColorChanged.
                    nod.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nod.Attributes.GetNamedItem("key").Value = "OrdenTransferenciaColor2" Then
                    nod.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Save rewrites the whole document, keeping the other entries unchanged.
        xmlDoc.Save(xmlFile.FullName)
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        ' While saving is enabled, focus returns to the entry field instead of the New button.
        If Me.cmdGrabar.Enabled = True Then
            Me.TextBox9.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each sale line is first loaded into the entry controls, then MakeDataSet appends it and
    ''' limpiarDetalle blanks the controls for the next line, so those three steps must stay in that
    ''' order.
    ''' </summary>
    Public Sub DetalleVentas()
        limpiarDetalle()
        myDataSet = New DataSet
        ' Val gives 0 when the tag is not numeric.
        dsDetalleVenta = ao.drDetalleVentas(Val(TextBox2.Tag)).CreateDataReader()

        'VENTA
        MakeTable()
        Try
            Do While dsDetalleVenta.Read
                TextBox9.Text = dsDetalleVenta("CODIGOBARRA")
                TextBox10.Text = dsDetalleVenta("DESPRODUCTO")

                Me.TxtMoneda3.TextoSQL(dsDetalleVenta("CANTIDADVENTA"))
                ' The value is read back from the control, so cantidad uses the control's
                ' formatted text.
                Dim cantidad As Decimal = Me.TxtMoneda3.Text

                Me.TxtMoneda4.TextoSQL(dsDetalleVenta("PRECIOVENTABRUTO"))
                Dim precio As Decimal = Me.TxtMoneda4.Text

                TextBox10.Tag = dsDetalleVenta("codmoneda")
                TxtMoneda18.TextoSQL(dsDetalleVenta("costoultimo"))
                TxtMoneda19.TextoSQL(dsDetalleVenta("IVA"))

                ' For example, 3 units at 2.5 give 7.5.
                Me.TxtMoneda5.Text = precio * cantidad

                ' Cargar estos datos para utilizarlos en el calculo de cambio
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                Dim monedaVenta As Long = sentFuncion.Descripcion_Tabla("CODMONEDA", "VENTAS", "CODVENTA", TextBox2.Tag, Principal.EmpCodigo, True)

                ' En caso de que la moneda sea distinta a la guardada en detalle venta necesito cambiar la moneda del producto
                ' para que el costo sea el mismo.
                If TextBox10.Tag <> TextBox6.Tag Then
                    ' On a missing or zero rate, any rows already added are cleared before
                    ' leaving; the Finally block still runs and, seeing no rows, empties the grid.
                    If Me.TxtMoneda15.Text.Length = 0 OrElse Me.TxtMoneda1.Text.Length = 0 OrElse CType(Me.TxtMoneda1.Text, Decimal) = 0 Then
                        Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
                        detOrdenCompra.Clear()
                        Exit Sub
                    End If

                    Dim precioNeto As Decimal = Me.TxtMoneda4.Text
                    Dim CotizacionAMonedaProducto As Decimal = Me.TxtMoneda15.Text
                    Dim CotizacionAMonedaClientes As Decimal = Me.TxtMoneda1.Text
                    Dim total As Decimal = 0

                    ' Converts the price through the product's rate into the customer's currency.
                    ' For example, 10 at a product rate of 4 and a customer rate of 2 gives 10 × 4
                    ' / 2 = 20.
                    total = precioNeto * CotizacionAMonedaProducto

                    total = total / CotizacionAMonedaClientes

                    Me.TxtMoneda4.Text = Math.Round(total, canDecimales)
                    Me.TxtMoneda4.TextoText(Me.TxtMoneda4.Text)
                    ' The line total uses the rounded price, e.g. 20.456 with 2 decimals gives
                    ' 20.46 × 3 = 61.38.
                    Me.TxtMoneda5.Text = Math.Round(total, canDecimales) * cantidad

                End If

                Eliminado = dsDetalleVenta("ELIMINADO")
                If Eliminado = False Then
                    Me.CheckBox1.Checked = False
                Else
                    Me.CheckBox1.Checked = True
                End If

                MakeDataSet()
                ' Clearing after each append stops values from one line carrying into the next.
                limpiarDetalle()
            Loop
        Finally
            ' Runs on normal end, exception or early exit, so the reader is always closed and the
            ' grid refreshed.
            dsDetalleVenta.Close()
            MakeDataStyle()
            Try
                ' Any non-zero count is True; with 5 rows, the current cell is set to row 4, the
                ' last line.
                If detOrdenCompra.Rows.Count Then
                    dgDetalle.DataSource = myDataSet.tables("detOrdenCompra")
                    Dim i As Integer = detOrdenCompra.Rows.Count() - 1
                    Dim col As New DataGridCell(i, 0)
                    dgDetalle.CurrentCell = col
                Else
                    ' Removing styles and source leaves an empty grid rather than stale rows.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.ImprimirComprobante()
    End Sub

    Private Sub TopLeftColor_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged
        Me.Refresh()
        ' Configuraciones reads this Name back as a colour name or as a hex ARGB value.
        Color1 = TopLeftColor.Color.Name.ToString
        ' Both names are refreshed even though only the top-left colour raised the event.
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

End Class
End Namespace
