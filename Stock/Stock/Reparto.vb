Option Compare Text

Imports System.Data.SqlClient
Imports System.Drawing.Printing

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms



Namespace stock
Partial Public Class Reparto
    Inherits Form
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(nAscii)) = 0 Then
            nAscii = 0
        End If
        Select Case nAscii
            Case 13
                Me.TextBox7.Focus()
            Case 42
                Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox8.Tag = MdBuscador.Campo_clave_tablas
                    TextBox8.Text = MdBuscador.Campo_numero_tablas
                End If
                e.Handled = True
            Case 0
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(nAscii)) = 0 Then
            nAscii = 0
        End If
        Select Case nAscii
            Case 13
                Me.TextBox15.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(nAscii)) = 0 Then
            nAscii = 0
        End If
        Select Case nAscii
            Case 13
                Me.Button2.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(nAscii)) = 0 Then
            nAscii = 0
        End If
        Select Case nAscii
            Case 13
                Me.TextBox16.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(nAscii)) = 0 Then
            nAscii = 0
        End If
        Select Case nAscii
            Case 13
                Me.TxtMoneda5.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        If InStr(StringNumero, Chr(nAscii)) = 0 Then
            nAscii = 0
        End If
        Select Case nAscii
            Case 13
                Me.cmdGrabar.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        If InStr(StringNumero, Chr(nAscii)) = 0 Then
            nAscii = 0
        End If
        Select Case nAscii
            Case 13
                Me.TextBox13.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Right
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Left
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Left
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox12.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox13.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                Button2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox15.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox16.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda5_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda7_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda7.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Left
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                Mensaje(sentFuncion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODREPARTO", "REPARTO", "NUMREPARTO", EmpCodigo))
            End If
        End If
    End Sub
    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        Dim anio As String
        Dim codTipoComprobante As String
        Dim conactivos As Integer = 0
        Dim concomprobante As Integer = 0
        If TextBox7.Text.Trim = "" Then Exit Sub
        For i As Integer = 1 To dtVentas.Rows.Count
            Dim numVentaFila As String = dtVentas.Rows(i - 1).Item("NUMVENTA")
            Dim tipoComprobanteFila As String = dtVentas.Rows(i - 1).Item("TIPOCOMPROBANTE")

            If (dtVentas.Rows(i - 1).Item("NumVenta") = TextBox7.Text) _
                And (dtVentas.Rows(i - 1).Item("TipoComprobante") = TextBox8.Text.Trim) Then

                Mensaje("Venta ya ingresada")
                TextBox7.Text = ""
                TextBox7.Focus()
                Exit Sub
            End If
        Next
        anio = TextBox7.Text.Trim
        If TextBox8.Text = "" Then
            Mensaje("Debe cargar un tipo de comprobante")
            TextBox8.Focus()
            Exit Sub
        End If
        If TextBox8.Tag = 0 Then
            Mensaje("Tipo de Comprobante inexistente..verifique!!")
            TextBox8.Text = ""
            TextBox8.Focus()
            Exit Sub
        End If
        codTipoComprobante = TextBox8.Tag
        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", anio, EmpCodigo & " and CODCOMPROBANTE = " & codTipoComprobante & "", True)
        If TextBox7.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox7.Text = ""
            TextBox8.Text = ""
            TextBox8.Focus()
        Else

            CODPRODUCTO = sentFuncion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "VENTASDETALLE", "CODVENTA", TextBox7.Tag)
            VentaAnterior = TextBox7.Tag
            NUMVENTA = TextBox7.Text
            CODVENTA = TextBox7.Tag
            FechaFormato = sentFuncion.Descripcion_Tabla("FECHAVENTA", "VENTAS", "CODVENTA", TextBox7.Tag, EmpCodigo, True)
            FECHAVENTA = Format(FechaFormato, "dd/MM/yyyy")
            CLIENTE = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "NUMVENTA", anio, EmpCodigo & " and CODCOMPROBANTE = " & codTipoComprobante & "", True)
            NOMBRE = sentFuncion.Descripcion_Tabla("NOMBRE", "CLIENTES", "CODCLIENTE", CLIENTE, EmpCodigo, True)
            APELLIDO = sentFuncion.Descripcion_Tabla("APELLIDO", "CLIENTES", "CODCLIENTE", CLIENTE, EmpCodigo, True)
            CLIENTE = NOMBRE & " " & APELLIDO
            CODCOMPROBANTE = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", TextBox7.Tag, EmpCodigo, True)
            TIPOCOMPROBANTE = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CODCOMPROBANTE, EmpCodigo, True)

            Dim dtrDetalles As SqlDataReader = sentReparto.DsDetalles(TextBox7.Tag)
            Try
            Do While dtrDetalles.Read
                concomprobante = concomprobante + 1
                falta = True
                CODPRODUCTO = dtrDetalles("CODPRODUCTO")

                If CODPRODUCTO = 0 Then
                    Mensaje("PRODUCTO NO DETALLADO")
                    TextBox7.Focus()
                    TextBox7.Text = ""
                    Exit Sub
                End If
                CODIGOBARRA = dtrDetalles("CODBARRA")
                DESPRODUCTO = dtrDetalles("DESPRODUCTO")

                CANTVENDIDA = 0
                CANTENTREGADA = 0
                TxtMoneda6.Text = dtrDetalles("CANTIDAD")
                Call TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                CANTVENDIDA = CDec(TxtMoneda6.Text)
                TxtMoneda2.Text = 0
                TxtMoneda2.Text = dtrDetalles("ENTREGADOS")
                Call TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                CANTENTREGADA = CDec(TxtMoneda2.Text)

                If CANTENTREGADA > 0 Then
                    CANTIDAD = 0
                    CANTIDAD = CANTVENDIDA - CANTENTREGADA
                    If CANTIDAD > 0 Then
                    Else
                        falta = False
                        conactivos = conactivos + 1
                        TextBox7.Focus()
                    End If
                Else

                    TxtMoneda2.Text = 0
                    TxtMoneda2.Text = dtrDetalles("CANTIDAD")
                    Call TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                    CANTIDAD = CDec(TxtMoneda2.Text)
                    CANTENTREGADA = 0
                End If

                If falta = True Then
                    AgregarDetalle()
                End If

            Loop
            If Not concomprobante = conactivos Then
                AgregarVenta()
            Else
                Mensaje("Mercaderia entregada!!!")
                TextBox7.Text = ""
                TextBox8.Text = ""
                TextBox8.Focus()
            End If
            Finally
                dtrDetalles.Close()
            End Try

            MakeStyleVenta()
            MakeStyleDetalle()
            MostrarDataGrid()
            TextBox7.Text = ""
            TextBox8.Text = ""
            TextBox8.Focus()
            Limpiar_DgVenta()
            Limpiar_DgDetalle()
        End If

    End Sub
    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox3.Text, EmpCodigo, True)
        If TextBox3.Tag = 0 Then
            Mensaje("Chofer inexistente..verifique!!!")
            TextBox3.Text = ""
            TextBox3.Focus()

        Else
            Label4.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox3.Tag, EmpCodigo, True)

        End If
    End Sub
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        TextBox5.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox5.Text, EmpCodigo, True)
        If TextBox5.Tag = 0 Then
            Mensaje("Ruta inexistente..verifique!!!")
            TextBox5.Text = ""
            TextBox5.Focus()

        Else
            Label6.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "CODRUTA", TextBox5.Tag, EmpCodigo, True)

        End If
    End Sub
    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled Then
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox6.Text, EmpCodigo, True)
            If TextBox6.Tag = 0 Then
                Mensaje("Vehículo inexistente..verifique!!!")
                TextBox6.Text = ""
                TextBox6.Focus()

            Else
                Label8.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "CODVEHICULO", TextBox6.Tag, EmpCodigo, True)
                AsignarChofer()

            End If
        End If
    End Sub
    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        TextBox8.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox8.Text, EmpCodigo, True)
        If TextBox8.Tag = 0 And TextBox8.Text <> "" Then
            Mensaje("El tipo no existe..verifique!!!")
            TextBox8.Text = ""
            TextBox8.Focus()
        End If
    End Sub
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        If Not IsDate(TextBox2.Text) Then
            Mensaje("Debes ingresar una fecha valida. Ej 16/11/1980")
            TextBox2.Text = ""
            TextBox2.Focus()
        Else
            TextBox6.Focus()
        End If
    End Sub
    Private Sub TxtMoneda1_Validated(sender As Object, e As EventArgs) Handles TxtMoneda1.Validated
        If dtVentas.Rows.Count >= 1 And dtDetalle.Rows.Count >= 1 Then
            If TxtMoneda1.Text = "" Then
                TxtMoneda1.Text = 0
            Else
                Dim cantidadIngresada As Decimal = CDec(TxtMoneda1.Text)
            End If
            If Val(TxtMoneda1.Text) < 0 Then
                Mensaje("Cantidad Incorrecta..")
            ElseIf TxtMoneda1.Text > dtDetalle.Rows(Linea_2 - 1).Item("vendidas") - dtDetalle.Rows(Linea_2 - 1).Item("Entregadas") And cmdGrabar.Text = "&Grabar" Then
                Mensaje("La cantidad ingresada debe ser menor o igual a " & dtDetalle.Rows(Linea_2 - 1).Item("vendidas") - dtDetalle.Rows(Linea_2 - 1).Item("Entregadas") & "")
                TxtMoneda1.Focus()
                TxtMoneda1.Text = dtDetalle.Rows(Linea_2 - 1).Item("vendidas") - dtDetalle.Rows(Linea_2 - 1).Item("Entregadas")

            ElseIf TxtMoneda1.Text > dtDetalle.Rows(Linea_2 - 1).Item("vendidas") And cmdGrabar.Text = "&Grabar Mod." Then
                Mensaje("La cantidad ingresada debe ser menor a " & dtDetalle.Rows(Linea_2 - 1).Item("vendidas") & " ")
                TxtMoneda1.Focus()
                TxtMoneda1.Text = ""

            Else
                faltante = dtDetalle.Rows(Linea_2 - 1).Item("vendidas") - If(cmdGrabar.Text = "&Grabar Mod.", 0, dtDetalle.Rows(Linea_2 - 1).Item("Entregadas")) - TxtMoneda1.Text
                dtDetalle.Rows(Linea_2 - 1).Item("Cantidad") = TxtMoneda1.Text
                dtDetalle.Rows(Linea_2 - 1).Item("Faltante") = faltante
                If dtDetalle.Rows(Linea_2 - 1).Item("Faltante") = 0 Then
                    If dtDetalle.Rows(Linea_2 - 1).Item("Entregadas") < dtDetalle.Rows(Linea_2 - 1).Item("Vendidas") Then
                        dtDetalle.Rows(Linea_2 - 1).Item("FechaEntrega") = Format(Now, "dd/MM/yyyy")
                        dtDetalle.Rows(Linea_2 - 1).Item("Estado") = "E.Compl."
                    End If
                Else
                    If dtDetalle.Rows(Linea_2 - 1).Item("Entregadas") < dtDetalle.Rows(Linea_2 - 1).Item("Vendidas") Then
                        If dtDetalle.Rows(Linea_2 - 1).Item("Cantidad") > 0 Then
                            dtDetalle.Rows(Linea_2 - 1).Item("FechaEntrega") = Format(Now, "dd/MM/yyyy")
                            dtDetalle.Rows(Linea_2 - 1).Item("Estado") = "E.Incompl."
                        End If
                        GroupBox5.Visible = True
                        GroupBox2.Visible = False
                        TxtMoneda5.Text = dtDetalle.Rows(Linea_2 - 1).Item("Entregadas") + dtDetalle.Rows(Linea_2 - 1).Item("Cantidad")
                        TextBox13.Focus()

                    End If
                End If
            End If
        End If

    End Sub
    Private Sub Label4_TextChanged(sender As Object, e As EventArgs)
        If Label4.Text.Trim = "" Or Label4.Text.Trim = "0" Then
            Label4.Visible = False
        Else
            Label4.Visible = True
        End If
    End Sub

    Private Sub cmdReporte_Click(sender As Object, e As EventArgs) Handles cmdReporte.Click
        InformeMovimiento()
    End Sub

    Private Sub AsignarChofer()
        TextBox3.DataBindings.Clear()
        Label4.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentReparto.BuscaChofer(TextBox6.Tag, EmpCodigo)

        TextBox3.DataBindings.Add(New Binding("Tag", DsMover, "table.CODCHOFER"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "table.NUMCHOFER"))
        Label4.DataBindings.Add(New Binding("Text", DsMover, "table.DESCHOFER"))

        TextBox3.DataBindings.Clear()
        Label4.DataBindings.Clear()

    End Sub

End Class
End Namespace
