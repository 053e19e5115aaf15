Imports Funcion
Imports BD
Imports System.Data.SqlClient
Imports SentInformes
Imports Emailer
Imports FacturacionElectronica
Imports sentLimiteCredito
Imports System.Math
Namespace Stock
Partial Public Class Tintometriconofake
    Inherits System.Windows.Forms.Form

    '                   GRABAR & CARGAR X NRO COMPROBANTE

    Private Sub Grabar()
        Dim funcion As New Sistema
        Dim informes As New Informes
        Dim ventana As New VerInformes
        Dim ruta As String
        ruta = funcion.AppPath(False)
        base = 0
        marca = 0
        medida = 0
        Dim query, electronico As String
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox2.Text & " no contiene lineas de Detalle ")
        Else
            Verificar_datos_tintometrico()
            Carga_base_medida_marca()
            'comienzo limite de credito                         
            Dim Result As Decimal
            Dim fpago As Decimal
            Dim contado As Decimal
            Dim frm As New frmMensaje
            Dim coindidencias As String

            frm.lblMensaje.Text = "Esta factura sera enviada?"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then
                frm.lblMensaje.Focus()
                TextBox27.Text = "002"
                TextBox27_Validated(Nothing, Nothing)
            Else
                TextBox27.Text = "001"
                TextBox27_Validated(Nothing, Nothing)
                TextBox28.Focus()
            End If

            If TextBox2.Text.Trim = "" Then
                Mensaje("Ingrese Comprobante")
                TextBox2.Focus()
                Exit Sub
            End If
            If TextBox15.Text.Trim = "" Then
                Mensaje("Ingrese Vendedor")
                TextBox15.Focus()
                Exit Sub
            End If

            If TextBox16.Text.Trim = "" Then
                Mensaje("Ingrese Condición de Pago")
                TextBox16.Focus()
                Exit Sub
            End If
            If TextBox17.Text.Trim = "" Then
                Mensaje("Ingrese Lista de Precio")
                TextBox17.Focus()
                Exit Sub
            End If

            If RadioButton2.Checked = True Or TextBox16.Text = "002" Then
                'Verificar Si el Cliente es BLoqueado'

                bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")

                clientecredito = sentFuncion.Validar_Tabla("ISNULL(CLIENTECREDITO,0)", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")

                If bloqueado = 1 Then
                    MsgBox("Este cliente no puede facturar credito", MsgBoxStyle.Information, "Cliente bloqueado")
                    Exit Sub
                End If
                If clientecredito = 0 Then
                    MsgBox("Este cliente no es cliente a credito", MsgBoxStyle.Information, "Cliente a credito")
                    TextBox16.Focus()
                    Exit Sub
                End If

                'calculo limite de credito 

                Dim valor As Decimal
                valor = TxtMoneda25.ValorDecimal

                total = New Decimal
                Dim canvalor As Decimal
                Dim porcanvalor As Decimal
                porcanvalor = 1
                canvalor = CDec(TxtMoneda7.Text)
                total = totalcheques + (canvalor * porcanvalor)
                dif = Round((total - LimiteCredito), CanDecimales)

                If total > valor Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                    'limite'
                    MsgBox("Este cliente supera por " & dif & " su límite de crédito definido", MsgBoxStyle.Information, "Saldo Supera Límite")

                    TextBox1.Focus()
                    Exit Sub
                End If

            End If

            If cmdGrabar.Text = "&Grabar" Then

                'salvamos los datos en la tabla tintometrico'
                'sentTintometrico'
                TextBox100.Text = SentTintometrico.InsertarConVentas(UsuCodigo, EmpCodigo, SucCodigo, IpMaquina, Val(TextBox13.Tag), Val(TextBox4.Tag), Val(TextBox6.Tag), detVentas, detCobranza, TextBox15.Tag, TextBox16.Tag, Val(GroupBox4.Tag), TextBox17.Tag, TextBox14.Text, comision, NroTimbrado, Fecha1.Text, TextBox27.Tag, TextBox28.Tag, serie, fechainciovalidez, CODINDICADORPRESENCIA, CODTIPOTRANSACCION, base, Label38.Tag, "0")


                If TextBox100.Text.Trim <> 0 Then
                    Mensaje("Registro guardado correctamente")
                    'sacar la impresion----'
                    codventatinto = sentFuncion.Validar_Tabla("CODVENTA", "TINTOMETRICO", "CODTINTOMETRICO", TextBox100.Text, EmpCodigo & "  ", "")

                    coindidencias = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", codventatinto, EmpCodigo)

                    Dim printer3 As String

                    printer3 = sentFuncion.ExecuteScalar("SELECT impresora3 from detpc where codcomprobante = " & coindidencias & " And IP = " & IpMaquina & " ")

                    If printer3 = "" Then

                        MsgBox("No se ha encontrado impresora 3")
                    End If

                    electronico = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", coindidencias, EmpCodigo)

                    If electronico = "1" Then

                        Call EnviarVentaElectronica(codventatinto)
                    End If
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            Else

                TextBox100.Text = SentTintometrico.Modificar(UsuCodigo, EmpCodigo, SucCodigo, IpMaquina, base, marca, medida, TxtMoneda5.Text, TxtMoneda1.Text, TxtMoneda2.Text, Val(TextBox6.Tag), Val(TextBox100.Tag))

                If TextBox100.Text.Trim <> 0 Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
                HabilitarBotones()
            Else
                CargarDatos = True
                Limpiar_cabecera()
                VerificarDatos()
                HabilitarBotones()
                Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
                If electronico = 0 Then

                    ImprimirComprobante()
                End If
                Nuevo()
            End If
        End If
    End Sub


    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")

        Dim c1 As New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim c2 As New DataColumn("Cuota", Type.GetType("System.Int64"))
        Dim c3 As New DataColumn("Importe", Type.GetType("System.String"))
        Dim c4 As New DataColumn("Vencimiento", Type.GetType("System.String"))

        detCobranza.Columns.Add(c1)
        detCobranza.Columns.Add(c2)
        detCobranza.Columns.Add(c3)
        detCobranza.Columns.Add(c4)

    End Function
    Private Sub infTintometrico()

    End Sub
    Private Sub Verificar_datos_tintometrico()

        If TextBox7.Text.Trim = "" Then
            Mensaje("Ingrese Código de Color")
            TextBox7.Focus()
            Exit Sub
        End If
        If TextBox8.Text.Trim = "" Then
            Mensaje("Ingrese Observación")
            TextBox8.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text.Trim = "" Then
            Mensaje("Ingrese Monto")
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese Código de Cliente")
            TextBox4.Focus()
            Exit Sub
        End If
        If TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese Preparador")
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text.Trim = "" Then
            Mensaje("Ingrese Cantidad")
            TxtMoneda4.Focus()
            Exit Sub
        End If
    End Sub
    Private Sub Carga_base_medida_marca()

        If rbBase1.Checked = True Then
            base = 1
        ElseIf rbBase2.Checked = True Then
            base = 2
        ElseIf rbBase3.Checked = True Then
            base = 3
        ElseIf rbBase4.Checked = True Then
            base = 4
        ElseIf rbBase5.Checked = True Then
            base = 5
        ElseIf rbBase6.Checked = True Then
            base = 6
        ElseIf rbBase7.Checked = True Then
            base = 7
        End If

        TextBox102.Tag = marca

        If rbMedida13.Checked = True Then
            medida = 2
        ElseIf rbMedida14.Checked = True Then
            medida = 3
        ElseIf rbMedida15.Checked = True Then
            medida = 4
        End If
    End Sub
    Private Sub MakeTotalesCobranza2()
        Dim suma As Decimal
        Dim i As Integer
        Dim cantidad As Integer
        cantidad = detCobranza.Rows.Count
        For i = 1 To cantidad
            suma += detCobranza.Rows(i - 1)("Importe")
        Next
        TxtMoneda14.Text = suma
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

    Private Sub TextBox7_GotFocus(sender As Object, e As EventArgs) Handles TextBox7.GotFocus
        If TextBox4.Enabled = True Then
            HabilitarCliente(False)
        End If
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox8_GotFocus(sender As Object, e As EventArgs) Handles TextBox8.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox9_GotFocus(sender As Object, e As EventArgs)
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(sender As Object, e As EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox11_GotFocus(sender As Object, e As EventArgs) Handles TextBox11.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox12_GotFocus(sender As Object, e As EventArgs) Handles TextBox12.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda6_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox7_LostFocus(sender As Object, e As EventArgs) Handles TextBox7.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox8_LostFocus(sender As Object, e As EventArgs) Handles TextBox8.LostFocus

        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox9_LostFocus(sender As Object, e As EventArgs)

        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(sender As Object, e As EventArgs) Handles TextBox10.LostFocus

        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox11_LostFocus(sender As Object, e As EventArgs) Handles TextBox11.LostFocus

        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox12_LostFocus(sender As Object, e As EventArgs) Handles TextBox12.LostFocus

        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda3.LostFocus

        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda6_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda6.LostFocus

        MoverLinea(sender, False)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda5_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                If TextBox4.ReadOnly = True Then
                    If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then TxtMoneda2.Text = TxtMoneda1.Text * TxtMoneda5.Text
                    TxtMoneda2.Focus()
                Else
                    TextBox19.Focus()
                    If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then TxtMoneda2.Text = TxtMoneda1.Text * TxtMoneda5.Text
                End If
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                If TxtMoneda1.Text = "" Or TxtMoneda5.Text = "" Then
                    TxtMoneda2.Text = ""
                Else
                    TxtMoneda2.Text = TxtMoneda1.Text * TxtMoneda5.Text
                End If
                TextBox1.Focus()
        End Select

    End Sub
    Private Sub TxtMoneda2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()

            Case Keys.Down
                TxtMoneda4.Focus()

        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()

            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()

        End Select
    End Sub
    Private Sub TextBox12_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()

        End Select
    End Sub
    Private Sub txtmoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub txtmoneda6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            If TextBox1.Text.Trim = "" Then
                cmdGrabar.Focus()
                Exit Sub
            End If
            TxtMoneda5.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim StringCadena = "0123456789" & Chr(8) & vbCr & "*"

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim StringCadena = "0123456789" & Chr(8) & vbCr & "*"

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        If KeyAscii = 13 Then
            If TextBox4.ReadOnly = True Then
                If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then TxtMoneda2.Text = TxtMoneda1.Text * TxtMoneda5.Text
                TextBox19.Focus()
            Else
                If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then TxtMoneda2.Text = TxtMoneda1.Text * TxtMoneda5.Text
                TextBox19.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            If RadioButton1.Checked = True Or TextBox16.Text = "001" Then
                TextBox28.Focus()
            Else
                TextBox15.Focus()
            End If
        End If
        If KeyAscii = 43 And TextBox4.ReadOnly = False Then
            CargarCliente()
            e.Handled = True
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "CONVERT(VARCHAR (10), FECHAINGRESO,103)", "Fecha de Ingreso", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label11.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PREPARADOR", "DESPREPARADOR", "CODPREPARADOR", "NUMPREPARADOR", "Buscar Preparador", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label14.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
