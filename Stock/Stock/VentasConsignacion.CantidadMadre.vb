' Part of a sales form that keeps detVentas2, a one-column table of distinct codes derived from
' the detail lines in detVentas, and also handles the supplier fields, product lookup and direct
' printing. RecargarCantidadMadre rebuilds detVentas2 from all existing detail lines, while
' verificarCantidadMadre works out the code for the barcode in TextBox9 and adds it if it is new.
' Both use the form-level fields ban, madre and madretabla as scratch state. Supplier boxes
' TextBox18 and TextBox19 offer a '*' lookup and are checked against PROVEEDOR when validated in
' save mode. impresiondirecta sends the current sale to a report printed on the printer set up for
' this machine.
Imports System.Data.SqlClient
Imports SentDevolucionCompras
Imports SentVentas
Imports Funcion
Namespace stock
Partial Public Class VentasConsignacion
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Replaces detVentas2 with a new table holding one row per distinct key taken from the Codigo
    ''' of the detail lines, in the order each key first appears.
    ''' </summary>
    Public Sub RecargarCantidadMadre()
        con = 0
        ban = 0
        ' With no detail lines nothing is rebuilt, and detVentas2 keeps whatever it held before.
        If detVentas.Rows.Count > 0 Then
            detVentas2 = New DataTable("detVentas2")
            Dim c As Integer
            Dim col As New DataColumn("Codigo", GetType(System.String))

            detVentas2.Columns.Add(col)

            For m = 1 To detVentas.Rows.Count
                ' The key is what Funcion.Cadenas.Extrae returns for the line's Codigo with
                ' arguments 1 and 6.
                madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                ' Linear search of the keys collected so far; a match sets ban so the key is not
                ' added twice.
                For c = 1 To detVentas2.Rows.Count
                    madretabla = detVentas2.Rows(c - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    Dim pos As Integer = detVentas2.Rows.Count + 1
                    Dim row As DataRow
                    row = detVentas2.NewRow
                    detVentas2.Rows.Add(row)
                    detVentas2.Rows(pos - 1).Item("Codigo") = madre
                End If
                ' ban is reset for each detail line, so every line is checked on its own. Lines
                ' whose keys come out as A, A, B leave two rows, A and B.
                ban = 0

            Next
        End If
    End Sub
    ''' <summary>
    ''' Works out the code for the barcode in TextBox9 and appends it to detVentas2 unless it is
    ''' already there or the line limit has been passed.
    ''' </summary>
    Public Sub verificarCantidadMadre()
        con = 0
        ban = 0
        numtalle = ""
        ' Example: if CODIGOORIGINAL is "ABC" and NUMTALLE is "2", madre becomes "ABC-2". A
        ' NUMTALLE of "0" leaves just "ABC".
        madre = sentFuncion.Descripcion_Tabla("CODIGOORIGINAL", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
        If madre <> "" Then
            numtalle = sentFuncion.Descripcion_Tabla("NUMTALLE", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            If numtalle <> "0" Then
                madre = madre & "-" & numtalle
            End If
        Else
            ' If the product has no CODIGOORIGINAL, the barcode text itself is used as the code.
            madre = TextBox9.Text
        End If
        ' On the first line of a sale, detVentas2 starts empty. The Else branch below then always
        ' adds madre, so the table ends up with exactly one row.
        If detVentas.Rows.Count = 0 Then
            detVentas2 = New DataTable("detVentas2")
            Dim col As New DataColumn("Codigo", GetType(System.String))
            detVentas2.Columns.Add(col)
        End If
        ' This branch needs detVentas2 to exist already, created by an earlier call here or by
        ' RecargarCantidadMadre.
        If detVentas.Rows.Count > 0 Then
            For m = 1 To detVentas2.Rows.Count
                madretabla = detVentas2.Rows(m - 1).Item("Codigo")
                If madretabla = madre Then
                    ban = 1
                    Exit For
                End If
            Next
            If ban = 0 Then
                ' The count is checked before adding. With cantidadLineas = 10, a table holding 10
                ' rows still gets an 11th.
                If detVentas2.Rows.Count <= cantidadLineas Then


                    Dim pos As Integer = detVentas2.Rows.Count + 1
                    Dim row As DataRow

                    row = detVentas2.NewRow
                    detVentas2.Rows.Add(row)
                    detVentas2.Rows(pos - 1).Item("Codigo") = madre

                End If
            End If
        Else

            Dim pos As Integer = detVentas2.Rows.Count + 1
            Dim row As DataRow
            row = detVentas2.NewRow
            detVentas2.Rows.Add(row)
            detVentas2.Rows(pos - 1).Item("Codigo") = madre

        End If
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click

    End Sub
    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        ' Up and Down arrows move focus between the header fields: TextBox7, TextBox18, TextBox19,
        ' TextBox20, TextBox21 and TextBox9.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim xConKey As Short
        xConKey = Asc(e.KeyChar)
        ' Enter (code 13) always moves on to TextBox19, whether or not the box is empty.
        If xConKey = 13 Then
            TextBox19.Focus()
            If TextBox18.Text.Length = 0 Then
                TextBox19.Focus()
            End If
        End If
        ' '*' (code 42) opens the supplier lookup, then rebinds the box to the supplier dataset,
        ' which is selected by the key left in Campo_clave_tablas.
        If xConKey = 42 Then
            Dim Dts_Ventas As New DataSet
            buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR")
            TextBox18.DataBindings.Clear()
            Dts_Ventas.Dispose()
            Dts_Ventas.Clear()
            Dts_Ventas = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox18.DataBindings.Add(New Binding("Text", Dts_Ventas, "Table.NUMCODIGO"))
            TextBox18.Text = TextBox18.Text.Trim
            e.Handled = True
        End If
        ' A NUL character is swallowed so that it never reaches the text.
        If xConKey = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        ' Checks only run while the save button is enabled and shows "&Grabar", so read-only
        ' browsing is not interrupted.
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                TextBox18.Text = TextBox18.Text.ToUpper()
                Label34.Text = ""
                TextBox18.Tag = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox18.Text, Principal.EmpCodigo)
                ' A Tag of 0 means no supplier matched the code. The user is warned, and the name
                ' label stays blank.
                If TextBox18.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Label34.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "PROVEEDOR", "NUMPROVEEDOR", TextBox18.Text, Principal.EmpCodigo)
                    ' For this supplier field, the email and web boxes are cleared rather than
                    ' filled.
                    TextBox20.Text = ""
                    TextBox21.Text = ""
                End If
            End If
        End If
    End Sub
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim xConKey As Short
        xConKey = Asc(e.KeyChar)
        If xConKey = 13 Then
            ' Enter jumps straight to the barcode box TextBox9, while the arrow keys step through
            ' TextBox20 and TextBox21.
            TextBox9.Focus()
        End If
        If xConKey = 42 Then
            Dim Dts_Ventas As New DataSet
            buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR")
            TextBox19.DataBindings.Clear()
            Dts_Ventas.Dispose()
            Dts_Ventas.Clear()
            Dts_Ventas = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox19.DataBindings.Add(New Binding("Text", Dts_Ventas, "Table.NUMCODIGO"))
            TextBox19.Text = TextBox19.Text.Trim
            e.Handled = True
        End If
        If xConKey = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                TextBox19.Text = TextBox19.Text.ToUpper()
                Label37.Text = ""
                TextBox19.Tag = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox19.Text, Principal.EmpCodigo)
                If TextBox19.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Label37.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "PROVEEDOR", "NUMPROVEEDOR", TextBox19.Text, Principal.EmpCodigo)
                    ' Email and web are filled from the validated supplier and trimmed on the SQL
                    ' side.
                    TextBox20.Text = sentFuncion.Descripcion_Tabla("RTRIM(EMAIL)", "PROVEEDOR", "NUMPROVEEDOR", TextBox19.Text, Principal.EmpCodigo)
                    TextBox21.Text = sentFuncion.Descripcion_Tabla("RTRIM(WEB)", "PROVEEDOR", "NUMPROVEEDOR", TextBox19.Text, Principal.EmpCodigo)
                End If
            End If
        End If
    End Sub
    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
    End Sub
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox21.Focus()
        End Select
    End Sub
    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
    End Sub
    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim xConKey As Short
        xConKey = Asc(e.KeyChar)
        If xConKey = 13 Then
            TextBox21.Focus()
        End If
        If xConKey = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim xConKey As Short
        xConKey = Asc(e.KeyChar)
        If xConKey = 13 Then
            ' Enter in the last header field returns focus to the barcode box.
            TextBox9.Focus()
        End If
        If xConKey = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

    End Sub
    Private Sub BuscarProductos()
        Dim ValnuDouble As String
        ValnuDouble = TxtMoneda1.Text
        ValnuDouble = ValnuDouble.Replace(".", "")
        ValnuDouble = ValnuDouble.Replace(",", ".")
        If ValnuDouble = "0" Then
            ValnuDouble = "1"
        End If
        ' Opens the product lookup. A non-zero Campo_clave_tablas afterwards means a product was
        ' chosen, and its barcode and description are copied in.
        Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub
    Private Sub cmdConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsulta.Click
        ' Previewing needs either a loaded voucher (TextBox1 not empty) or the form to be in save
        ' mode.
        If TextBox1.Text.Length > 0 Or cmdGrabar.Text = "&Grabar" Then
            VerConsulta()

        Else
            Mensaje("No puede previsualizar si no eligio un comprobante!!")
        End If
    End Sub
    Private Sub impresiondirecta()
        'Obtener el codigo de la impresora 
        Try
            ' Looks up the printer set for this voucher type and machine. If several rows come
            ' back, the last one wins. Any error is ignored, so Principal.nomImpresora keeps its
            ' previous value.
            dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquinaImp, Principal.EmpCodigo, Principal.SucCodigo)
            Try
                While dr.Read
                    Principal.nomImpresora = dr("impresora")
                End While
            Catch ex As Exception
            Finally
                dr.Close()
            End Try
        Catch ex As Exception
        End Try
        Dim nomreporte As String
        Dim ruta As String
        Dim func As New Funcion.Sistema
        Dim sentinfo As New SentInformes.Informes
        ruta = func.AppPath(False)
        Try
            Dim mi As String
            ' When running from a "bin" folder, the last four characters are cut off, so
            ' "C:\App\bin" becomes "C:\App" and the report files are looked for next to it.
            mi = ruta.Substring(ruta.Length - 3, 3)
            If mi = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4)
            End If
        Finally
        End Try
        nomreporte = "impnotaremision"
        Dim archi As String
        archi = ruta
        ' The report file impnotaremision.rpt and the DsBalance.xsd schema are both expected in
        ' that same folder.
        archi += "\" & nomreporte & ".rpt"
        Dim newRptDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Try
        newRptDocument.Load(archi)
        ruta += "\DsBalance.xsd"
        ' The data source is built from the header fields, the decimal setting, the detVentas
        ' detail lines and the base-currency totals.
        newRptDocument.SetDataSource(sentinfo.infConsultaVenta(ruta, Principal.EmpCodigo, Principal.EmpDescripcion, TextBox17.Tag, Label31.Text, TextBox3.Text, TextBox4.Text, TextBox6.Tag, Me.Label21.Text, Me.candecimales, Me.detVentas, TextBox2.Text, Me.Label19.Text, TextBox5.Text, Me.Label20.Text, TextBox7.Text, Me.TextBox6.Text, Me.TxtMoneda7.TxtMonedaBase, Me.TxtMoneda8.TxtMonedaBase, Me.TxtMoneda10.TxtMonedaBase, Me.TxtMoneda12.TxtMonedaBase))
        newRptDocument.PrintOptions.PrinterName = Principal.nomImpresora
        ' Prints a single copy on the printer found above.
        newRptDocument.PrintToPrinter(1, False, 0, 0)
        Finally
            ' The report is closed and disposed even if loading or printing throws.
            newRptDocument.Close()
            newRptDocument.Dispose()
        End Try
        ' Leaves the detail view sorted by Lin once printing is done.
        detVentas.DefaultView.Sort = "Lin"
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Uses the same guard as previewing: a voucher must be loaded or the form must be in save
        ' mode.
        If TextBox1.Text.Length > 0 Or cmdGrabar.Text = "&Grabar" Then
            impresiondirecta()
        Else
            Mensaje("No puede imprimir si no eligio un comprobante!!")
        End If
    End Sub
    Private Sub Nuevo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo1.Click
    End Sub
    Private Sub Label30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label30.Click

    End Sub
End Class
End Namespace
