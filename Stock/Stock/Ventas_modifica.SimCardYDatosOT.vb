Imports System.Data.SqlClient
Imports System.Environment

Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    Public Function CapturarRangos() As String

        Dim rangos As String
        rangos = ""
        If detTarjeta.Rows.Count = 0 Then
            rangos = "0"
        End If

        rangos = ""
        For h As Long = 0 To detVentas.Rows.Count - 1
            detTarjeta.DefaultView.RowFilter = ("CodProducto = " & detVentas.Rows(h).Item("CodProducto") & " ")
            If detTarjeta.DefaultView.Count > 0 Then
                detTarjeta.DefaultView.RowFilter = ""

                For i As Long = 0 To detTarjeta.Rows.Count - 1
                    If detVentas.Rows(h).Item("CodProducto") = detTarjeta.Rows(i).Item("CodProducto") Then
                        rangos = rangos & detTarjeta.Rows(i).Item("DesdeCodigo") & " / " & detTarjeta.Rows(i).Item("HastaCodigo") & Space(2) & " -- " & Space(2)
                    End If
                Next
            Else
                detTarjeta.DefaultView.RowFilter = ""
            End If
            detVentas.Rows(h).Item("Rangos") = rangos
            rangos = ""
        Next
        Return (rangos)
    End Function


    Private Sub TextBox37_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox37.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox19.Focus()
            Case Keys.Up
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox37.Focus()
            Case Keys.Up
                TextBox37.Focus()
        End Select
    End Sub

    Private Sub dgSimcard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSimcard.MouseUp
        Try
            Dim myDataGrid As DataGrid
            myDataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea_7 = Me.dgSimcard.Item(hti.Row, 0)
            Me.dgSimcard.Select(hti.Row)
            CargarLineaSimcard()
        Catch
        Finally
        End Try
    End Sub
    Private Sub CargarLineaSimcard()
        Panel9.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodProducto")
        TextBox19.Tag = detSimcard.Rows(Linea_7 - 1).Item("CodSimcard")
        TextBox19.Text = detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD")
        TextBox37.Text = detSimcard.Rows(Linea_7 - 1).Item("NumTelefono")
        TextBox19.Focus()
        EstadoDetalle7 = 2
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    Private Sub TextBox38_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox38.Validated
        If TextBox38.Text.Trim.Length = 0 Then
            Mensajes("Ingrese el Número de Celular..")
            TextBox38.Focus()
        Else
            cmdAceptarNumero.Focus()
        End If
    End Sub

    Private Sub cmdAceptarNumero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarNumero.Click
        If TextBox38.Text.Trim.Length > 4 And TextBox38.Text.Trim.Length < 10 Then
            Mensajes("El número debe tener 10 digitos...")
            TextBox38.Focus()
        Else

            If TextBox38.Text.Trim.Length = 3 Or TextBox38.Text.Trim.Length = 0 Or TextBox38.Text.Trim.Length = 4 Then TextBox38.Text = ""
            Panel11.Visible = False
            If cmdGrabar.Enabled Then '//Ingresando datos nuevos
                HabilitarPaneles()
                TextBox36.Focus()
            Else '//Modificando datos
                Panel2.Enabled = True
                cmdModificar.Focus()
            End If

        End If
    End Sub

    Private Sub TextBox38_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox38.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Numeros As Object = "0123456789" & Chr(8&) & Chr(13&)
        If InStr(CStr(Numeros), e.KeyChar) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then cmdAceptarNumero.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then TextBox3.Focus()
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub RadioButton2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then TextBox3.Focus()
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda34.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox34.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub TxtMoneda34_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda34.Validated
        If CType(TxtMoneda34, TextBox).Text = "" Then
            CType(TxtMoneda34, TextBox).Text = 1
        End If
        CantidadAux1 = CType(TxtMoneda34, TextBox).Text
    End Sub

    Private Sub TextBox39_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox39.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            Buscar_Tabla("OTCABECERA", "CONVERT(VARCHAR(10),FECHAPROCESO,103)", "CODOT", "NUMOT", "Buscar Orden Trabajo", "CODCLIENTE = " & TextBox2.Tag & " AND CODOT NOT IN(SELECT CODOT FROM VENTASOT) AND CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAMOVIMIENTO,103)", "Fecha Mov.", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox39.Tag = Val(Campo_clave_tablas)
                TextBox39.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox40_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox40.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            Buscar_Tabla("TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Buscar ASR", "CODTRANSFERENCIA NOT IN(SELECT CODTRANSFERENCIA FROM VENTASASR) AND ASR = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox40.Tag = Val(Campo_clave_tablas)
                TextBox40.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox39_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox39.Validated
        If TextBox40.Text.Trim.Length > 0 Then
            cmdGrabar.Focus()
            Exit Sub
        End If
        If TextBox39.Text.Trim.Length > 0 Then
            TextBox39.Tag = Funcion.Validar_Tabla("CODOT", "OTCABECERA", "NUMOT", TextBox39.Text, EmpCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " ")
            If TextBox39.Tag = 0 Then
                Mensajes("Número de O.T. no existe o no pertenece al Cliente...")
                TextBox39.Text = ""
                TextBox39.Focus()
                DesBloquearControles()
            Else
                If Funcion.Validar_Tabla("CODOT", "OTCABECERA", "NUMOT", TextBox39.Text, EmpCodigo & " AND FECHACIERRE IS NULL ") > 0 Then
                    Mensajes("La O.T. Nº " & TextBox39.Text & " no fue cerrado aún.")
                    TextBox39.Text = ""
                    TextBox39.Focus()
                    DesBloquearControles()
                Else
                    If Funcion.Maximo("CODVENTA", "VENTASOT WHERE CODOT = " & TextBox39.Tag & "") > 0 Then
                        Mensajes("Número de O.T. ya se encuentra en la Factura Nº " & Funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Funcion.Maximo("CODVENTA", "VENTASOT WHERE CODOT = " & TextBox39.Tag & ""), EmpCodigo))
                        TextBox39.Text = ""
                        TextBox39.Focus()
                        DesBloquearControles()
                    Else
                        DesBloquearControles()
                        ObtenerDatosOT()
                    End If
                End If

            End If
        Else
            TextBox39.Tag = 0
            TextBox9.Focus()
        End If
    End Sub
    Private Sub TextBox40_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox40.Validated
        If detVentas.Rows.Count > 0 Then
            Mensaje("El detalle de Ventas ya contiene Lineas...Verifique!!!")
            TextBox40.Text = ""
            TextBox9.Focus()
            Exit Sub
        End If

        If TextBox39.Text.Trim.Length > 0 Then
            cmdGrabar.Focus()
            Exit Sub
        End If
        If TextBox40.Text.Trim.Length > 0 Then
            TextBox40.Tag = Funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox40.Text, Principal.EmpCodigo & " AND ASR = 1 ")
            If TextBox40.Tag = 0 Then
                Mensajes("Número de ACR no existe  " & Label31.Text & "")
                TextBox40.Text = ""
                TextBox40.Focus()
                DesBloquearControles()
            Else
                If Funcion.Maximo("CODVENTA", "VENTASASR WHERE CODTRANSFERENCIA = " & TextBox40.Tag & "") > 0 Then
                    Mensajes("Número de ACR ya se encuentra en la Factura Nº " & Funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Funcion.Maximo("CODVENTA", "VENTASASR WHERE CODTRANSFERENCIA = " & TextBox40.Tag & ""), Principal.EmpCodigo))
                    TextBox40.Text = ""
                    TextBox40.Focus()
                    DesBloquearControles()
                Else
                    DesBloquearControles()
                    ObtenerDatosASR()
                End If
            End If
        Else
            TextBox40.Tag = 0
            TextBox9.Focus()
        End If

    End Sub
    Private Sub ObtenerDatosOT()                        ' CABECERA OT
        If TextBox39.Tag = 0 Then Exit Sub
        dt = New DataTable : dt.Rows.Clear()
        dt = sentVentas.CargarOT(TextBox39.Tag, Principal.EmpCodigo)
        If dt.Rows.Count = 0 Then
            Mensajes("La O.T. Nº " & TextBox39.Text & " no tiene datos Cargados")       '   Orden de Trabajo
            DesBloquearControles()
            TextBox39.Focus()
        Else
            BloquearControles()
            EnlazarDatosOT()

        End If
    End Sub
    Private Sub ObtenerDatosASR()                        ' Cabecera
        If TextBox40.Tag = 0 Then
            Exit Sub
        End If
        dt = New DataTable : dt.Rows.Clear()
        dt = sentVentas.CargarASR(TextBox40.Tag, Principal.EmpCodigo)
        If dt.Rows.Count = 0 Then
            Mensajes("ACR Nº " & TextBox40.Text & " no tiene datos Cargados")
            DesBloquearControles()
            TextBox40.Focus()
        Else
            TextBox35.ReadOnly = True
            EnlazarDatosASR()
        End If
    End Sub

    Private Sub EnlazarDatosOT()
        TextBox2.DataBindings.Clear()
        Label19.DataBindings.Clear()
        TextBox2.DataBindings.Add(New Binding("Tag", dt, "CODCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Text", dt, "NUMCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dt, "CLIENTE"))
        TextBox2.DataBindings.Clear()
        Label19.DataBindings.Clear()

        BuscarManoObra()
        BuscarPedidosMateriales()
    End Sub
    Private Sub EnlazarDatosASR()
        CargarASR()
    End Sub
    Private Sub BuscarManoObra()
        TextBox2_Validated(Nothing, Nothing)
        Dim MManoObra As SqlDataReader = sentVentas.ObtenerManoObra(TextBox39.Tag)
        If MManoObra.HasRows = True Then
            TextBox9.Text = Funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MANOOBRA, Principal.EmpCodigo)
            CantidadAux1 = 1
            RetornarPrioridad = CType(TextBox14, TextBox).Tag
            MManoObra.Read()
            ImporteManoOBra = MManoObra.Item("IMPORTE")
            MManoObra.Close()

            If ImporteManoOBra = 0 Then
                Mensajes("La O.T. nro " & TextBox39.Text & " no  tiene Importe Cargado...")
                TextBox9.Text = ""
                TextBox39.Focus()
                DesBloquearControles()
                Exit Sub
            End If

            TextBox9_Validated(Nothing, Nothing)
            CType(TxtMoneda3, TextBox).Text = "1.00"
            TxtMoneda3.TextoSQL(CType(TxtMoneda3, TextBox).Text)
            TextBox36_Validated(Nothing, Nothing)
            TextBox35_Validated(Nothing, Nothing)
            TxtMoneda3_Validated(Nothing, Nothing)
            txtmoneda4_Validated(Nothing, Nothing)
            YaMostroPrimerPanel = True
            txtFocus.Text = "linea"
            txtFocus_GotFocus(Nothing, Nothing)
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus_GotFocus(Nothing, Nothing)
            If (RadioButton1.Checked = True) Then
                cmdCobro.Focus()
            Else
                Panel1.Visible = True
            End If
        Else
            MManoObra.Close()
        End If
    End Sub
    Private Sub BuscarPedidosMateriales()
        TextBox2_Validated(Nothing, Nothing)
        Dim DevPedido As Decimal = 0.0
        Dim MPedidosMateriales As SqlDataReader = sentVentas.ObtenerPedidosMateriales(TextBox39.Tag)
        If MPedidosMateriales.HasRows = False Then MPedidosMateriales.Close() : Exit Sub
        Try
            Do While MPedidosMateriales.Read
                TextBox9.Text = Funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MPedidosMateriales.Item("CODPRODUCTO"), Principal.EmpCodigo)
                CantidadAux1 = MPedidosMateriales.Item("CANTIDAD")
                RetornarPrioridad = CType(TextBox14, TextBox).Tag

                TextBox9_Validated(Nothing, Nothing)
                CType(TxtMoneda3, TextBox).Text = MPedidosMateriales.Item("CANTIDAD")
                'devolver
                DevPedido = Funcion.Descripcion_Tabla("'') AS NADA, ISNULL(SUM(DD.CANTIDAD),0", "OTDEVOLUCIONCABECERA DC, OTDEVOLUCIONDETALLE DD ", "DD.CODPRODUCTO = " & MPedidosMateriales.Item("CODPRODUCTO") & " AND DC.CODOTPEDIDO = " & MPedidosMateriales.Item("CODOTPEDIDO") & " AND DC.CODOTDEVOLUCION = DD.CODOTDEVOLUCION  " & " AND DC.CODEMPRESA = " & Principal.EmpCodigo & "----", "", Principal.EmpCodigo)
                If CDec(CType(TxtMoneda3, TextBox).Text) - DevPedido > 0 Then
                    CType(TxtMoneda3, TextBox).Text = CDec(CType(TxtMoneda3, TextBox).Text) - DevPedido
                    TxtMoneda3.TextoSQL(CType(TxtMoneda3, TextBox).Text)
                    TextBox36_Validated(Nothing, Nothing)
                    TextBox35_Validated(Nothing, Nothing)
                    TxtMoneda3_Validated(Nothing, Nothing)
                    txtmoneda4_Validated(Nothing, Nothing)

                    YaMostroPrimerPanel = True
                    txtFocus.Text = "linea"
                    txtFocus_GotFocus(Nothing, Nothing)
                    txtFocus.Text = "agregarNuevoDetalle()"
                    txtFocus_GotFocus(Nothing, Nothing)
                    If (RadioButton1.Checked = True) Then
                        cmdCobro.Focus()
                    Else
                        Panel1.Visible = True
                    End If

                End If
            Loop
        Catch ex As Exception
        Finally
            MPedidosMateriales.Close()
        End Try
    End Sub


    Private Sub CargarASR()
        MostrarPaneles = False
        ASR = 1
        Try
            For I As Long = 0 To dt.Rows.Count - 1
                TextBox9.Text = dt.Rows(I).Item("CODIGOBARRA")
                CantidadAux1 = dt.Rows(I).Item("CANTIDAD")
                RetornarPrioridad = CType(TextBox14, TextBox).Tag

                TextBox9_Validated(Nothing, Nothing)
                CType(TxtMoneda3, TextBox).Text = dt.Rows(I).Item("CANTIDAD")
                If CDec(CType(TxtMoneda3, TextBox).Text) > 0 Then

                    CType(TxtMoneda3, TextBox).Text = CDec(CType(TxtMoneda3, TextBox).Text)
                    TxtMoneda3.TextoSQL(CType(TxtMoneda3, TextBox).Text)
                    TextBox36_Validated(Nothing, Nothing)
                    TextBox35.Tag = Funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox40.Tag, EmpCodigo)
                    TextBox35.Text = Funcion.Validar_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox35.Tag, EmpCodigo)

                    TextBox35_Validated(Nothing, Nothing)
                    TxtMoneda3_Validated(Nothing, Nothing)
                    txtmoneda4_Validated(Nothing, Nothing)

                    YaMostroPrimerPanel = True
                    txtFocus.Text = "linea"
                    txtFocus_GotFocus(Nothing, Nothing)
                    txtFocus.Text = "agregarNuevoDetalle()"
                    txtFocus_GotFocus(Nothing, Nothing)
                    If (RadioButton1.Checked = True) Then
                        cmdCobro.Focus()
                    Else
                        Panel1.Visible = True
                    End If
                End If
                Panel4.Visible = False
                Panel8.Visible = False
                Panel9.Visible = False
            Next
        Catch ex As Exception
        Finally
            MostrarPaneles = True
            ASR = 0
        End Try
        VerificarSubDetalles()
    End Sub


End Class
End Namespace
