Namespace Stock
Partial Public Class CobroClienteAnular
    Inherits System.Windows.Forms.Form

    Dim codAsociado As Long

    Private Sub dgformas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgformas.MouseUp
        Try
            Dim myDataGrid As DataGrid
            myDataGrid = sender
            Dim myHitTestInfo As DataGrid.HitTestInfo
            myHitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            LineaFP = dgformas.Item(myHitTestInfo.Row, 0)

            dgformas.Select(myHitTestInfo.Row)
            If cmdGrabar.Enabled = True Then
                CargarLineaFP()
            Else
                TextBox51.Tag = detFormaCobro.Rows(LineaFP - 1)("CodTipoCobro")
                TextBox50.Tag = detFormaCobro.Rows(LineaFP - 1)("CodMoneda")
                Me.TxtMoneda4.Text = detFormaCobro.Rows(LineaFP - 1)("Importe")
                LineaCobro = LineaFP - 1
                Dim indice As Long
                Dim nrocont As Long = 0
                For indice = 0 To dtBilletes.Rows.Count - 1
                    If dtBilletes.Rows(indice).Item("LINEACOBRO") = LineaCobro Then
                        nrocont = nrocont + 1
                    End If
                Next
                If nrocont = 0 Then
                    LinkLabel1.Enabled = False
                Else
                    LinkLabel1.Enabled = True
                End If
            End If

        Catch
        Finally

        End Try
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox10.Focus()
        End If
        If Tecla = 42 And cmdGrabar.Enabled Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If MdBuscador.Campo_clave_tablas = 0 Then
            Else
                Me.TextBox2.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Me.TextBox2.Text = Me.TextBox2.Text.ToUpper
        Me.Label9.Text = ""
        Dim Cod As Long
        Cod = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox2.Text, EmpCodigo)
        Me.TextBox2.Tag = Cod
        If Cod = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox2.Focus()
        Else
            Dim DesCli As String = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            Me.Label9.Text = DesCli
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox4.Focus()
        End If
        If Tecla = 42 And cmdGrabar.Enabled Then
            TextBox3_Validated(Nothing, Nothing)
            If TextBox3.Text.Equals("") Then
                MdBuscador.Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "RUC", "NUMCEDULA", "", "", "", "", "", "", "", 0, "100")
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox3.Text = ""
                Else
                    Me.TextBox3.Text = MdBuscador.Campo_numero_tablas
                End If
            Else
                If MsgBox("¿Desea ver el extracto de cuentas de este Cliente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Cobro de Facturas Crédito") = MsgBoxResult.Yes Then
                End If
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text = "" Then Exit Sub
        Me.TextBox3.Text = Me.TextBox3.Text.ToUpper
        Me.Label10.Text = ""
        Dim Cod As Long
        Cod = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", Me.TextBox3.Text, EmpCodigo)
        Me.TextBox3.Tag = Cod
        If Cod = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox3.Focus()
        Else
            Dim DesCli As String = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
            Me.Label10.Text = DesCli
        End If
        codAsociado = sentFuncion.Validar_Tabla("CODCLIENTEASOCIADO", "CLIENTES", "NUMCLIENTE", Me.TextBox3.Text, EmpCodigo)

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim y As Object = "0123456789/" & Chr(8) & Chr(13) & "*"
        If InStr(y, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla >= 48 And Tecla <= 57 Then
                If TextBox9.Text.Length = 2 Or TextBox9.Text.Length = 5 Then TextBox9.AppendText("/")
            End If
        End If
        If Tecla = 13 Then TxtMoneda2.Focus()
        If Tecla = 42 Then
            TextBox9.Text = Now.ToShortDateString
            Mensaje("Fecha de hoy cargada como fecha Hasta")
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim x As Object = "0123456789" & Chr(8) & Chr(13) & "*"
        If InStr(x, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then TextBox6.Focus()

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox5.Text.Length = 0 Then
                Mensaje("El Numero del Comprobante no puede quedar en blanco")
                TextBox5.Focus()
                Exit Sub
            End If
            If TextBox4.Text.Length = 0 Then
                Mensaje("Ingrese el Tipo de comprobante")
                TextBox4.Focus()
                Exit Sub
            End If
            Dim cod As Long
            TextBox5.Text = TextBox5.Text.ToUpper
            cod = sentFuncion.Validar_Tabla("CODCOBRANZA", "COBRANZAS", "CODCOMPROBANTE = " & TextBox4.Tag & " " & _
                                            "AND NUMCOMPROBANTE ", Val(TextBox5.Text), EmpCodigo)
            TextBox5.Tag = cod
            If cod = 0 Then
                Dim ExisteAnular As Long = Principal.funcion.Validar_Tabla("CODANULADO", "COMPROBANTEANULADO", "CODCOMPROBANTE = " & TextBox4.Tag & _
                                                                         " AND " & "NUMCOMPROBANTE = '" & TextBox5.Text.Replace("'", "''") & "' ---", Val(TextBox5.Text), EmpCodigo)
                If ExisteAnular <> 0 Then
                    TextBox5.Text = ""
                    TextBox5.Focus()
                    Mensaje("Comprobante está anulado")
                Else
                    Mensaje("Codigo Nuevo!!!")
                End If
            Else
                If cmdGrabar.Text = "&Grabar" Then
                    TextBox1.Text = cod
                    If cmdGrabar.Enabled = True Then
                        Mensaje("Comprobante ya Existe..!!!")
                    End If
                    EncontrarCobro(TextBox1.Text)
                End If
            End If
        Else
            If TextBox5.Text.Length > 0 Then
                If TextBox4.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox4.Focus()
                    Exit Sub
                End If
                Dim cod As Long
                TextBox5.Text = TextBox5.Text.ToUpper
                cod = sentFuncion.Validar_Tabla("CODCOBRANZA", "COBRANZAS", "CODCOMPROBANTE = " & TextBox4.Tag & " " & _
                                                                         "AND NUMCOMPROBANTE", TextBox5.Text, EmpCodigo)
                TextBox5.Tag = cod
                If cod = Nothing Then
                    Mensaje("Comprobante no Existe!!!")
                Else
                    TextBox1.Text = cod
                    EncontrarCobro(TextBox1.Text)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim <> "" Then
            If IsDate(TextBox9.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox9.Focus()
            End If
        End If
        If ControlFechaCierre(Me.TextBox9.Text) = False Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual")
            Me.TextBox9.Text = ""
            Me.TextBox9.Focus()
            Exit Sub
        End If
        If TextBox9.Text <> Now.ToShortDateString Then
            If UsuNivel = 1 Then
                MsgBox("La fecha ingresada es distinta a la fecha del sistema...", MsgBoxStyle.Information, "Validación de Fecha")
            Else
                MsgBox("La fecha ingresada es distinta a la fecha del sistema...", MsgBoxStyle.Information, "Validación de Fecha")
                TextBox9.Text = Now.ToShortDateString
                Me.TextBox9.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            If TxtMoneda25.Enabled Then
                TxtMoneda25.Focus()
            Else
                TxtMoneda1.Focus()
            End If
        End If
        If Tecla = 42 And cmdGrabar.Enabled Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If MdBuscador.Campo_clave_tablas = 0 Then
            Else
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox6.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TxtMoneda25.Focus()
        End Select
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Me.TextBox6.Text = Me.TextBox6.Text.ToUpper
        Me.Label12.Text = ""
        Dim Cod As Long
        Cod = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo)
        Me.TextBox6.Tag = Cod
        If Cod = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox6.Focus()
        Else
            Dim DesCli As String = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            SimboloMonedaRecibo = sentFuncion.Descripcion_Tabla("SIMBOLO", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            Me.Label12.Text = DesCli
            MonedaCotizacionRecibo()
            cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)
            txtMonedaDecimal(cantdecimalRecibo)
        End If
        Dim Moneda1 As String = Principal.funcion.Descripcion_Tabla("MONEDA1", "CONFIGURACION", "MONEDA1", TextBox6.Tag, EmpCodigo)
        If TextBox6.Tag = Moneda1 Then
            Me.TxtMoneda25.Text = 1
            Me.TxtMoneda25.Enabled = False
        Else
            If UsuNivel = 1 Then
                Me.TxtMoneda25.Enabled = True
            Else
                Me.TxtMoneda25.Enabled = False
            End If
        End If
    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox3.Focus()
        End If
        If Tecla = 42 And cmdGrabar.Enabled Then
            MdBuscador.Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If MdBuscador.Campo_clave_tablas = 0 Then
            Else
                Me.TextBox10.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Me.TextBox10.Text = Me.TextBox10.Text.ToUpper
        Me.Label16.Text = ""
        Dim Cod As Long
        Cod = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", Me.TextBox10.Text, EmpCodigo)
        Me.TextBox10.Tag = Cod
        If Cod = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox10.Focus()
        Else
            Dim DesCli As String = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", Me.TextBox10.Text, EmpCodigo)
            Me.Label16.Text = DesCli
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox5.Focus()
        End If
        If Tecla = 42 And cmdGrabar.Enabled Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If MdBuscador.Campo_clave_tablas = 0 Then
            Else
                Me.TextBox4.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox4, Label11, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If cmdGrabar.Enabled = True Then
            If TextBox4.Text <> Nothing Then
                If sentFuncion.Maximo("CODCOMPROBANTE", "NUMERORECIBO WHERE CODCOBRADOR = " & Val(TextBox10.Tag) & " AND CODCOMPROBANTE = " & TextBox4.Tag & "") > 0 Then
                    TextBox5.Text = sentFuncion.Descripcion_Tabla("ULTIMO", "NUMERORECIBO", "CODCOBRADOR = " & Val(TextBox10.Tag) & " AND CODCOMPROBANTE", TextBox4.Tag, EmpCodigo)
                    TextBox5.Text = Val(TextBox5.Text + 1)
                Else
                    Mensaje("Comprobante no tiene un rango asignado!")
                    TextBox4.Text = ""
                    Label11.Text = ""
                    TextBox5.Text = ""
                    TextBox4.Focus()
                End If
            Else
                TextBox5.Text = ""
            End If
        End If
    End Sub

    Private Sub TxtMoneda25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda25.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TxtMoneda1.Focus()
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda26.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TxtMoneda1.Focus()
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            If Not IsNumeric(TxtMoneda1.Text) Then
                Mensaje("Ingrese un importe")
                TxtMoneda1.Focus()
            Else
                If CDec(TxtMoneda1.Text) = 0 Then
                    Mensaje("Ingrese un importe")
                    TxtMoneda1.Focus()
                Else
                    TextBox9.Focus()
                End If
            End If
        End If
        If Tecla = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox30.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda4.Text.Length = 0 Then
            Mensaje("Ingrese Importe")
            TxtMoneda4.Focus()
            Exit Sub
        End If
        Dim imp As Decimal = CDec(TxtMoneda4.Text)
        If imp <= 0 Then
            Mensaje("Importe no puede ser menor a cero")
            TxtMoneda4.Focus()
            Exit Sub
        End If

        If TextBox51.Text = "DEP" Then
            If credito = "0" Then
                Mensaje("No ha ingresado su Deposito! Verifique!")
                Exit Sub
            End If
        Else
            verificaformapago()
        End If
    End Sub

    Private Sub MakeTablaTarjeta()
        Me.detTarjeta = New DataTable("detTarjeta")

        'COLUMNA LINEA
        Dim columnLin As DataColumn
        columnLin = New DataColumn("Lin")
        columnLin.DataType = GetType(System.Int64)
        'COLUMNA NUM TARJETA
        Dim columnNumTarjeta As DataColumn
        columnNumTarjeta = New DataColumn("NumTarjeta")
        columnNumTarjeta.DataType = GetType(System.String)
        'COLUMNA DES TARJETA
        Dim columnDesTarjeta As DataColumn
        columnDesTarjeta = New DataColumn("DesTarjeta")
        columnDesTarjeta.DataType = GetType(System.String)
        'COLUMNA COD TARJETA
        Dim columncodTarjeta As DataColumn
        columncodTarjeta = New DataColumn("CodTarjeta")
        columncodTarjeta.DataType = GetType(System.Int64)
        'COLUMNA NumeroTarjeta
        Dim columNumeroTarjeta As DataColumn
        columNumeroTarjeta = New DataColumn("Numerotarjeta")
        columNumeroTarjeta.DataType = GetType(System.String)
        'COLUMNA COD MONEDA
        Dim columncodmoneda As DataColumn
        columncodmoneda = New DataColumn("CodMoneda")
        columncodmoneda.DataType = GetType(System.Int64)
        'COLUMNA MONEDA
        Dim columnmoneda As DataColumn
        columnmoneda = New DataColumn("Moneda")
        columnmoneda.DataType = GetType(System.String)
        'COLUMNA IMPORTE
        Dim columnImporte As DataColumn
        columnImporte = New DataColumn("Importe")
        columnImporte.DataType = GetType(System.Decimal)
        'COLUMNA IMP. RECIBO
        Dim columnImporterecibo As DataColumn
        columnImporterecibo = New DataColumn("ImpRecibo")
        columnImporterecibo.DataType = GetType(System.Decimal)
        'COLUMNA COTIZACION 1
        Dim columnCotizacion1 As DataColumn
        columnCotizacion1 = New DataColumn("Cotizacion1")
        columnCotizacion1.DataType = GetType(System.Decimal)
        'COLUMNA COTIZACION 2
        Dim columnCotizacion2 As DataColumn
        columnCotizacion2 = New DataColumn("Cotizacion2")
        columnCotizacion2.DataType = GetType(System.Decimal)
        'COLUMNA CANTIDAD DECIMALES
        Dim columndecimales As DataColumn
        columndecimales = New DataColumn("CantidadDecimales")
        columndecimales.DataType = GetType(System.Int64)
        'COLUMNA LINEA FORMA PAGO
        Dim columnlineaFP As DataColumn
        columnlineaFP = New DataColumn("LineaFP")
        columnlineaFP.DataType = GetType(System.Int64)
        'COLUMNA Cod Tipo Forma Pago
        Dim Codtipofp As DataColumn
        Codtipofp = New DataColumn("CodTipoFP")
        Codtipofp.DataType = GetType(System.Int64)

        Me.detTarjeta.Columns.Add(columnLin)
        Me.detTarjeta.Columns.Add(Codtipofp)
        Me.detTarjeta.Columns.Add(columnNumTarjeta)
        Me.detTarjeta.Columns.Add(columnDesTarjeta)
        Me.detTarjeta.Columns.Add(columNumeroTarjeta)
        Me.detTarjeta.Columns.Add(columncodTarjeta)
        Me.detTarjeta.Columns.Add(columncodmoneda)
        Me.detTarjeta.Columns.Add(columnmoneda)
        Me.detTarjeta.Columns.Add(columnImporte)
        Me.detTarjeta.Columns.Add(columnImporterecibo)
        Me.detTarjeta.Columns.Add(columnCotizacion1)
        Me.detTarjeta.Columns.Add(columnCotizacion2)
        Me.detTarjeta.Columns.Add(columndecimales)
        Me.detTarjeta.Columns.Add(columnlineaFP)
    End Sub

    Private Sub MakeTablaCheque()
        Me.detCheque = New DataTable("detCheque")

        'COLUMNA LINEA
        Dim columnLin As DataColumn
        columnLin = New DataColumn("Lin")
        columnLin.DataType = GetType(System.Int64)
        'COLUMNA NUM BANCO
        Dim columnNumBanco As DataColumn
        columnNumBanco = New DataColumn("NumBanco")
        columnNumBanco.DataType = GetType(System.String)
        'COLUMNA DES BANCO
        Dim columnDesBanco As DataColumn
        columnDesBanco = New DataColumn("DesBanco")
        columnDesBanco.DataType = GetType(System.String)
        'COLUMNA COD BANCO
        Dim columncodTarjeta As DataColumn
        columncodTarjeta = New DataColumn("CodBanco")
        columncodTarjeta.DataType = GetType(System.Int64)
        'COLUMNA NumeroCheque
        Dim columNumeroCheque As DataColumn
        columNumeroCheque = New DataColumn("NumeroCheque")
        columNumeroCheque.DataType = GetType(System.String)
        'COLUMNA COD MONEDA
        Dim columncodmoneda As DataColumn
        columncodmoneda = New DataColumn("CodMoneda")
        columncodmoneda.DataType = GetType(System.Int64)
        'COLUMNA MONEDA
        Dim columnmoneda As DataColumn
        columnmoneda = New DataColumn("Moneda")
        columnmoneda.DataType = GetType(System.String)
        'COLUMNA IMPORTE
        Dim columnImporte As DataColumn
        columnImporte = New DataColumn("Importe")
        columnImporte.DataType = GetType(System.Decimal)
        'COLUMNA IMP. RECIBO
        Dim columnImporterecibo As DataColumn
        columnImporterecibo = New DataColumn("ImpRecibo")
        columnImporterecibo.DataType = GetType(System.Decimal)
        'COLUMNA COTIZACION 1
        Dim columnCotizacion1 As DataColumn
        columnCotizacion1 = New DataColumn("Cotizacion1")
        columnCotizacion1.DataType = GetType(System.Decimal)
        'COLUMNA COTIZACION 2
        Dim columnCotizacion2 As DataColumn
        columnCotizacion2 = New DataColumn("Cotizacion2")
        columnCotizacion2.DataType = GetType(System.Decimal)
        'COLUMNA CANTIDAD DECIMALES
        Dim columndecimales As DataColumn
        columndecimales = New DataColumn("CantidadDecimales")
        columndecimales.DataType = GetType(System.Int64)
        'COLUMNA VENCIMIENTO
        Dim columnvto As DataColumn
        columnvto = New DataColumn("Vencimiento")
        columnvto.DataType = GetType(System.String)
        'COLUMNA LIBRADOR
        Dim columnlibrador As DataColumn
        columnlibrador = New DataColumn("Librador")
        columnlibrador.DataType = GetType(System.String)
        'COLUMNA LINEA FORMA PAGO
        Dim columnlineaFP As DataColumn
        columnlineaFP = New DataColumn("LineaFP")
        columnlineaFP.DataType = GetType(System.Int64)
        'COLUMNA Cod Tipo Forma Pago
        Dim Codtipofp As DataColumn
        Codtipofp = New DataColumn("CodTipoFP")
        Codtipofp.DataType = GetType(System.Int64)

        Me.detCheque.Columns.Add(columnLin)
        Me.detCheque.Columns.Add(Codtipofp)
        Me.detCheque.Columns.Add(columnNumBanco)
        Me.detCheque.Columns.Add(columnDesBanco)
        Me.detCheque.Columns.Add(columNumeroCheque)
        Me.detCheque.Columns.Add(columncodTarjeta)
        Me.detCheque.Columns.Add(columncodmoneda)
        Me.detCheque.Columns.Add(columnmoneda)
        Me.detCheque.Columns.Add(columnImporte)
        Me.detCheque.Columns.Add(columnImporterecibo)
        Me.detCheque.Columns.Add(columnCotizacion1)
        Me.detCheque.Columns.Add(columnCotizacion2)
        Me.detCheque.Columns.Add(columndecimales)
        Me.detCheque.Columns.Add(columnvto)
        Me.detCheque.Columns.Add(columnlibrador)
        Me.detCheque.Columns.Add(columnlineaFP)
    End Sub

End Class
End Namespace
