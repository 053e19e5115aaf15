' Builds and prints a delivery note (remision) from the sale lines, and handles the sale form's
' header fields: client, price list, payment condition, driver, route and discount boxes. Printing
' copies detVentas into a fresh detRemision table, shows it in the Remision dialog and sends a
' Crystal report to a named printer. Header lookups share one pattern: typing a number and leaving
' the box resolves the internal code into the box's Tag and a description into a label, while '*'
' opens a search dialog whose pick comes back through Campo_clave_tablas and related fields.
' Values loaded here (porcen, listaprecio, PorcentajeUtilidadMinima, sino) are form state that
' other parts of the form read.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing
Imports Stock.ClaseReportes
Imports CrystalDecisions.CrystalReports.Engine
Imports Reportes
Imports Stock.Ventas
Imports Stock.VentaNuevo
Imports Stock.PuntoVenta
#End Region


Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the delivery note for the saved sale to nomImpresora. MakeTableRemision must run
    ''' before MakeDataSetRemision because it replaces detRemision with an empty table, so each
    ''' print starts from the current sale lines. The table goes to the Remision dialog through Tag
    ''' before the report is filled, so the report uses the table as it stands when the dialog
    ''' closes. TextBox1 holds the sale number and is converted to Long, so it must hold a number.
    ''' </summary>
    Public Sub Impremision(ByVal nomImpresora As String)
        Dim mivo As New Funcion.Sistema
        Dim lista As New SentInformes.Informes
        Dim Infrem As New impRemision
        Dim path As String = mivo.AppPath(False)

        Try
            ' When the application path ends in "bin" (for example "C:\App\bin"), the last four
            ' characters "\bin" are removed, giving "C:\App", so the schema file is looked up next
            ' to the bin folder.
            Dim valor As String = path.Substring(path.Length - 3, 3)
            If valor = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally

        End Try

        path = path + "\DsInforme.xsd"
        MakeTableRemision()
        MakeDataSetRemision()

        Dim impRemi As New Remision()

        impRemi.Tag = detRemision
        impRemi.ShowDialog()
        impRemi.Dispose()

        ' The data source is built from the company and branch of the session, the sale number,
        ' the decimal count and the delivery-note lines, with the schema path found above.
        Infrem.SetDataSource(lista.ImpRemision(path, Principal.EmpCodigo, Principal.EmpDescripcion, _
        Principal.SucCodigo, Principal.SucDescripcion, CType(TextBox1.Text, Long), _
        canDecimales, detRemision))
        Infrem.PrintOptions.PrinterName = nomImpresora
        ' Prints one copy, not collated. Start and end page 0 mean all pages in Crystal Reports.
        Infrem.PrintToPrinter(1, False, 0, 0)
        Infrem.Close()
        Infrem.Dispose()
    End Sub

    ''' <summary>
    ''' Creates a new, empty detRemision with the columns the delivery note copies from detVentas.
    ''' Columns are looked up by name, so the order they are added in does not matter to
    ''' MakeDataSetRemision.
    ''' </summary>
    Private Sub MakeTableRemision()
        detRemision = New DataTable("detRemision")
        Dim cLin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim cCodigo As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim cCodProducto As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim cDescripcion As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim cCantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim cEliminado As DataColumn = New DataColumn("Eliminado", GetType(Short))
        detRemision.Columns.Add(cLin)
        detRemision.Columns.Add(cCodigo)
        detRemision.Columns.Add(cDescripcion)
        detRemision.Columns.Add(cCantidad)
        detRemision.Columns.Add(cEliminado)
        detRemision.Columns.Add(cCodProducto)

    End Sub

    ''' <summary>
    ''' Appends one detRemision row for each detVentas row, in the same order. Lin is the 1-based
    ''' position, so with three sale lines the rows get Lin 1, 2 and 3. It relies on detRemision
    ''' starting empty, because each new row is addressed by index ultimo - 1, which equals its
    ''' position only when rows are only added here.
    ''' </summary>
    Private Sub MakeDataSetRemision()
        Dim cantDatosVenta As Integer = detVentas.Rows.Count
        Dim valor As Integer = 1
        While valor <= cantDatosVenta
            Dim ultimo As Integer = (detRemision.Rows.Count + 1)
            Dim dr As DataRow = detRemision.NewRow
            dr("Lin") = ultimo
            detRemision.Rows.Add(dr)
            detRemision.Rows(ultimo - 1)("Codigo") = detVentas.Rows(valor - 1)("Codigo")
            detRemision.Rows(ultimo - 1)("Descripcion") = detVentas.Rows(valor - 1)("Descripcion")
            detRemision.Rows(ultimo - 1)("Cantidad") = detVentas.Rows(valor - 1)("Cantidad")
            detRemision.Rows(ultimo - 1)("Eliminado") = detVentas.Rows(valor - 1)("Eliminado")
            detRemision.Rows(ultimo - 1)("CodProducto") = detVentas.Rows(valor - 1)("CodProducto")
            valor += 1
        End While
    End Sub


    ''' <summary>
    ''' Enter moves to the client box. A NUL character is swallowed.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox29.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between the neighbouring header boxes.
    ''' </summary>
    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select

    End Sub

    Private Sub textbox29_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox29.TextChanged

    End Sub

    ''' <summary>
    ''' Resolves the client number only while saving is enabled, the button still reads
    ''' "&amp;Grabar" (a new sale) and a commission percentage is already typed. A match stores
    ''' CODCLIENTE in Tag and shows "APELLIDO NOMBRE" in Label47. No match leaves the label empty.
    ''' An empty box warns and returns focus so the field cannot be left blank.
    ''' </summary>
    Private Sub textbox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then
                TextBox29.Text = TextBox29.Text.ToUpper
                Label47.Text = ""
                If TextBox29.Text <> "" Then
                    TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, Principal.EmpCodigo)
                    If TextBox29.Tag > 0 Then
                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, Principal.EmpCodigo)
                    End If
                Else
                    Mensaje("Debe cargar un Profesional asignado")
                    TextBox29.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub textbox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda27.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Keys not found in Principal.StringCadena are set to 0 and swallowed. Enter moves on. '*'
    ''' opens the client search: choosing nothing (key 0) clears Tag, text and label, while a pick
    ''' fills the client number and name from the chosen CODCLIENTE.
    ''' </summary>
    Private Sub textbox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox18.Focus()
            End If
            If tecla = 42 Then 'Asterisco
                buscar_tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                If Campo_clave_tablas = 0 Then
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Label47.Text = ""
                Else
                    TextBox29.Tag = Campo_clave_tablas
                    TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                    Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Recomputes precioventaneto for every sale line from its gross price. It first removes the
    ''' payment-condition percentage porcen (loaded in TextBox24_Validated), then takes VAT out of
    ''' the price when the line has VAT and TextBox11 holds 1, and last removes the commission
    ''' percentage typed in TxtMoneda27. Each step is rounded to canDecimales. Example with 2
    ''' decimals: gross 121, porcen 10 gives 121 - 12.1 = 108.9; poriva 21 gives 108.9 / 1.21 = 90;
    ''' commission 5 gives 90 - 4.5 = 85.5.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        porcenComision = CType(TxtMoneda27.Text, Decimal)
        Dim Row As Integer
        If detVentas.Rows.Count > 0 Then
            Dim ivaproducto As Decimal
            Dim porcenIva As Decimal
            Dim estadoProducto As Long
            Dim codProducto As Long
            Dim neto As Boolean = True
            Dim cantidad As Decimal
            Dim montoBruto As Decimal
            Dim montoneto As Decimal
            Dim montoimpo As Decimal
            'Para controlar la cantidad de Row de detalle 


            'Para controlar la cantidad de Row de detalle 
            For Row = 0 To detVentas.Rows.Count - 1
                codProducto = detVentas.Rows(Row).Item("codproducto")
                ' estadoProducto is read for each line, but the price math below does not use it.
                estadoProducto = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codProducto, Principal.EmpCodigo)
                cantidad = CType(detVentas.Rows(Row).Item("cantidad"), Decimal)
                montoBruto = detVentas.Rows(Row).Item("precioventabruto")
                montoneto = (montoBruto * porcen) / (100)
                montoneto = System.Math.Round(montoneto, Me.canDecimales)
                detVentas.Rows(Row).Item("precioventaneto") = detVentas.Rows(Row).Item("precioventabruto") - montoneto
                montoimpo = detVentas.Rows(Row).Item("precioventaneto")
                If detVentas.Rows(Row).Item("iva") > 0 Then
                    If TextBox11.Text = 1 Then
                        montoimpo = CType(detVentas.Rows(Row).Item("precioventaneto"), Decimal)
                        porcenIva = detVentas.Rows(Row).Item("poriva")
                        ' Dividing by (100 + rate) / 100 removes VAT that is already in the price,
                        ' for example 108.9 / 1.21 = 90 at 21%.
                        montoimpo = System.Math.Round(montoimpo / ((100 + porcenIva) / 100), Me.canDecimales)
                        detVentas.Rows(Row).Item("precioventaneto") = montoimpo
                    End If
                End If

                ' Commission is worked out on the amount after the discount and VAT steps, not on
                ' the gross price.
                montoneto = (montoimpo * porcenComision) / (100)
                montoneto = System.Math.Round(montoneto, Me.canDecimales)
                montoimpo = montoimpo - montoneto
                detVentas.Rows(Row).Item("precioventaneto") = montoimpo
            Next

        End If

    End Sub

    ''' <summary>
    ''' Repaints the form and keeps the two gradient colour names in Color1 and Color2 for later
    ''' use.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Asks whether to print the discount. sino is cleared first, so closing the dialog without an
    ''' answer leaves it empty. The reply is trimmed and uppercased so callers can compare it
    ''' directly.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim ConfirmaSiNO As New frmMensajeImprimeDesc
        sino = ""
        ConfirmaSiNO.TextBox19.Focus()
        ConfirmaSiNO.ShowDialog()
        sino = ConfirmaSiNO.TextBox19.Text.Trim.ToUpper
        ConfirmaSiNO.Dispose()
    End Sub
    ''' <summary>
    ''' Asks whether to invoice a product that lacks stock and leaves the trimmed, uppercased reply
    ''' in sino for the caller.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim ConfirmaSiNO As New frmMensajeSiNo
        sino = ""
        ConfirmaSiNO.TextBox19.Focus()
        ConfirmaSiNO.Text = "ADVERTENCIA"
        ConfirmaSiNO.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        ConfirmaSiNO.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        ConfirmaSiNO.ShowDialog()
        sino = ConfirmaSiNO.TextBox19.Text.Trim.ToUpper
        ConfirmaSiNO.Dispose()
    End Sub
    ''' <summary>
    ''' Warns in orange that the product is already on the sale and asks whether to add bonus units.
    ''' The answer comes back in sino, emptied before the dialog opens.
    ''' </summary>
    Private Sub bonificacion()
        Dim ConfirmaSiNO As New frmMensajeSiNo
        ConfirmaSiNO.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        ConfirmaSiNO.TextBox19.Focus()
        ConfirmaSiNO.Text = "ADVERTENCIA "
        ConfirmaSiNO.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        ConfirmaSiNO.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        ConfirmaSiNO.ShowDialog()
        sino = ConfirmaSiNO.TextBox19.Text.Trim.ToUpper
        ConfirmaSiNO.Dispose()
    End Sub
    ''' <summary>
    ''' Enter moves on. '*' opens the route search. The box and label change only when a route is
    ''' chosen (key not 0), so cancelling keeps the current route.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            TextBox7.Focus()
        End If
        If tecla = 42 Then 'Asterisco
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the price list while saving is enabled. An unknown number clears
    ''' PorcentajeUtilidadMinima. A list the collector may not use resets Tag to 0 and returns
    ''' focus, and Exit Sub skips the steps below. A valid list loads its minimum profit percentage,
    ''' its description and listaprecio.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If cmdGrabar.Enabled = True Then
            Label39.Text = ""
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, Principal.EmpCodigo)
            If TextBox21.Tag = 0 Then
                PorcentajeUtilidadMinima = Nothing
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Dim sentTipoLista As New sentTipoListaPrecio.TipoListaPrecio
                Dim iLista As Integer = TextBox21.Tag
                If Not sentTipoLista.ListaDisponiblePorCobrador(Principal.CodCobrador, iLista) Then
                    Mensaje("Cobrador no habilitado para utilizar esta lista de precio...")
                    TextBox21.Tag = 0
                    TextBox21.Focus()
                    Exit Sub
                End If
                PorcentajeUtilidadMinima = sentFuncion.Descripcion_Tabla("PORCENTAJE", "TIPOLISTA", "NUMLISTA", TextBox21.Text, Principal.EmpCodigo)
                Dim DesListaPrecio As String = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, Principal.EmpCodigo)
                Label39.Text = DesListaPrecio
                listaprecio = CType(TextBox21.Tag, Long)


            End If

            ' When a value is already entered in TextBox9, its validation runs again so it works
            ' with the price list just chosen.
            If Not TextBox9.Text = "" Then
                TextBox9_Validated(Nothing, Nothing)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Enter moves to the next box. '*' opens the price-list search only when the box is editable.
    ''' Cancelling the search clears the box and Tag, and a pick shows the list number for the
    ''' chosen code.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda32.Focus()
        End If
        If tecla = 42 And Not TextBox21.ReadOnly Then
            Buscar_Tabla_Ultimo("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Tipo Lista", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, Principal.EmpCodigo)
            End If

            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' An empty discount becomes 0. Values over 100 or below 0 warn and return focus. Val reads
    ''' only the leading number, so "15/3" is checked as 15.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated
        If TxtMoneda29.Text = "" Then
            TxtMoneda29.Text = 0
        End If
        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If
    End Sub

    ''' <summary>
    ''' MoverLinea is called with True when the box gets focus and with False when it loses it, as
    ''' for TxtMoneda30.
    ''' </summary>
    Private Sub TxtMoneda29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda29_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub

    ''' <summary>
    ''' Arrow keys move around the discount area: Up to TextBox9, Down to TxtMoneda4, Left to
    ''' TxtMoneda3.
    ''' </summary>
    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Only digits, '/', Backspace (8), Enter (13) and '*' are accepted. Any other key is set to 0
    ''' and swallowed. Enter moves to the second discount box.
    ''' </summary>
    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim tecla As Short
        Dim Car As New Object
        tecla = Asc(e.KeyChar)
        Car = "0123456789/" & Chr(8) & Chr(13) & "*"
        If InStr(Car, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TxtMoneda30.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda30_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda29_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda29.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub Label30_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label30.Click

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub TxtMoneda30_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda30.TextChanged

    End Sub

    ''' <summary>
    ''' Same key filter as the first discount box. Enter moves on to TxtMoneda4.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim tecla As Short
        Dim Car As New Object
        tecla = Asc(e.KeyChar)
        Car = "0123456789/" & Chr(8) & Chr(13) & "*"
        If InStr(Car, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda29.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Resolves the driver number while saving is enabled. An empty box sets Tag to 0, so no driver
    ''' is recorded. An unknown number warns and returns focus. A match shows the driver description
    ''' in Label41.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        If cmdGrabar.Enabled = True Then
            Label41.Text = ""
            If TextBox23.TextLength > 0 Then
                TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, Principal.EmpCodigo)
                If TextBox23.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox23.Focus()
                Else
                    Dim DesListaPrecio As String = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, Principal.EmpCodigo)
                    Label41.Text = DesListaPrecio
                End If
            Else
                TextBox23.Tag = 0
            End If
        End If
    End Sub

    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' '*' opens the driver search. Tag, number and label change only when a driver is picked.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox9.Focus()
        End If
        If tecla = 42 Then 'Asterisco
            Buscar_Tabla_Ultimo("choferes", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox23.Tag = Campo_clave_tablas
                TextBox23.Text = Campo_numero_tablas
                Label41.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' opens the payment-condition search (showing PORCENTAJE as an extra column) only when the
    ''' box is editable. Tag 2 is checked after every key, so once condition 2 is resolved
    ''' RadioButton2 stays selected.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox2.Focus()
        End If
        If tecla = 42 And Not TextBox24.ReadOnly Then  'Asterisco
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox24.Tag = Campo_clave_tablas
                TextBox24.Text = Campo_numero_tablas
                Label43.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
        If TextBox24.Tag = 2 Then
            RadioButton2.Checked = True
        End If
    End Sub

    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Resolves the payment condition while saving is enabled and loads its PORCENTAJE into porcen,
    ''' which descuentaPrecioNeto takes off each gross price. Condition code 2 selects RadioButton2
    ''' and code 1 selects RadioButton1.
    ''' </summary>
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        If cmdGrabar.Enabled = True Then
            TextBox24.Text = TextBox24.Text.ToUpper
            Label43.Text = ""
            TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)
            If TextBox24.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)
                porcen = sentFuncion.TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)
                If TextBox24.Tag = 2 Then
                    RadioButton2.Checked = True
                ElseIf TextBox24.Tag = 1 Then
                    RadioButton1.Checked = True

                End If
            End If
            ' When limit control is on (ControlLimite = 1) and the condition typed equals credito,
            ' the client's credit line in TxtMoneda25 is shown if it is positive, or the user is
            ' told there is no credit line if it is zero or less. Both are messages only and do
            ' not block the sale.
            If TxtMoneda25.Text <> "" Then
                If ControlLimite = 1 Then
                    If TextBox24.Text = credito And CDec(TxtMoneda25.Text) > 0 Then
                        MsgBox("La linea de crédito del Clientes es: " + TxtMoneda25.Text)
                    ElseIf TextBox24.Text = credito And CDec(TxtMoneda25.Text) <= 0 Then
                        MsgBox("El cliente no posee linea de credito para realizar la Venta")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Printing needs a saved sale number in TextBox1. The next number and the printer for this
    ''' document type, machine, company and branch are read from the device table, and the last row
    ''' read wins. Any error while reading is ignored, so numero and Principal.nomImpresora keep
    ''' their previous values.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Dim y As EventArgs = Nothing
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            TextBox3_Validated(Me, y) 'actualizo el ip
            Try
                dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                Try
                    While dr.Read
                        numero = (dr("ultimo") + 1)
                        Principal.nomImpresora = dr("impresora")
                    End While
                Catch
                Finally
                    dr.Close()
                End Try
            Catch
            End Try
            Dim RangoImpresora As Long = 0
            ' The document type in TextBox3.Tag selects the output: the invoice range prints a
            ' full invoice, while the ticket range and type 16 print a ticket with that range. Any
            ' other type prints nothing.
            If TextBox3.Tag = Principal.RANGOCOMPROBANTE Then
                ImprimirComprobante()
            ElseIf TextBox3.Tag = Principal.RANGOTICKET Then
                RangoImpresora = CType(Principal.RANGOTICKET, Long)
                Imprimir_Ticket(RangoImpresora)
            ElseIf TextBox3.Tag = 16 Then 'ticket
                RangoImpresora = 16
                Imprimir_Ticket(RangoImpresora)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the product search by description and barcode with extra columns for the original code
    ''' and the entry date. ISNULL shows empty text instead of NULL, and CONVERT style 103 formats
    ''' the date as dd/mm/yyyy.
    ''' </summary>
    Private Sub consultaproductos()
        Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
    End Sub

    Private Sub ConsultaPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaPro.Click
        consultaproductos()
    End Sub

    Private Sub ConsultaCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaCli.Click
        consultaClientes()
    End Sub

    ''' <summary>
    ''' Opens the client form as a modal dialog and disposes it when it closes.
    ''' </summary>
    Private Sub consultaClientes()
        Dim OpcionF6 As New Cliente
        OpcionF6.ShowDialog()
        If OpcionF6.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        OpcionF6.Dispose()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        consultaExtracto()
    End Sub

    Private Sub consultaExtracto()
        Dim OpcionF6 As New Cliente
        OpcionF6.ShowDialog()
        If OpcionF6.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        OpcionF6.Dispose()
    End Sub


End Class
End Namespace
