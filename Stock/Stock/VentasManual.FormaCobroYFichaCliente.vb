Imports SentVentas
Imports Funcion

Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    Private Sub MakeTableFormaCobro()

        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()

        Dim keys(1) As DataColumn
        Dim Linea As DataColumn = New DataColumn("Linea", GetType(System.Int32))
        Dim CodFor As DataColumn = New DataColumn("CodForCobro", GetType(System.Int32))
        Dim FormaCobro As DataColumn = New DataColumn("FormaCobro", GetType(System.String))
        Dim CodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(System.Int32))
        Dim Moneda As DataColumn = New DataColumn("Moneda", GetType(System.String))
        Dim Cotizacion1 As DataColumn = New DataColumn("Cotizacion1", GetType(System.String))
        Dim Cotizacion2 As DataColumn = New DataColumn("Cotizacion2", GetType(System.String))
        Dim Importe As DataColumn = New DataColumn("Importe", GetType(System.String))

        dtFormaCobro.Columns.Add(Linea)
        keys(0) = Linea
        dtFormaCobro.PrimaryKey = keys
        dtFormaCobro.Columns.Add(CodFor)
        dtFormaCobro.Columns.Add(FormaCobro)
        dtFormaCobro.Columns.Add(CodMoneda)
        dtFormaCobro.Columns.Add(Moneda)
        dtFormaCobro.Columns.Add(Cotizacion1)
        dtFormaCobro.Columns.Add(Cotizacion2)
        dtFormaCobro.Columns.Add(Importe)
    End Sub
    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()

        Dim keys(1) As DataColumn
        Dim Linea As DataColumn = New DataColumn("Linea", GetType(System.Int32))
        Dim CodBanco As DataColumn = New DataColumn("CodBanco", GetType(System.Int32))
        Dim Banco As DataColumn = New DataColumn("Banco", GetType(System.String))
        Dim Numero As DataColumn = New DataColumn("Numero", GetType(System.String))
        Dim CodEstado As DataColumn = New DataColumn("CodEstado", GetType(System.Int32))
        Dim Librador As DataColumn = New DataColumn("Librador", GetType(System.String))
        Dim Vencimiento As DataColumn = New DataColumn("Vencimiento", GetType(System.String))

        dtCheque.Columns.Add(Linea)
        keys(0) = Linea
        dtCheque.PrimaryKey = keys
        dtCheque.Columns.Add(CodBanco)
        dtCheque.Columns.Add(Banco)
        dtCheque.Columns.Add(Numero)
        dtCheque.Columns.Add(CodEstado)
        dtCheque.Columns.Add(Librador)
        dtCheque.Columns.Add(Vencimiento)
    End Sub
    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()

        Dim keys(1) As DataColumn
        Dim Linea As DataColumn = New DataColumn("Linea", GetType(System.Int32))
        Dim CodTarjeta As DataColumn = New DataColumn("CodTarjeta", GetType(System.Int32))
        Dim NumTarjeta As DataColumn = New DataColumn("NumTarjeta", GetType(System.String))
        Dim TipoTarjeta As DataColumn = New DataColumn("TipoTarjeta", GetType(System.String))
        Dim Numero As DataColumn = New DataColumn("Numero", GetType(System.String))

        dtTarjeta.Columns.Add(Linea)
        keys(0) = Linea
        dtTarjeta.PrimaryKey = keys
        dtTarjeta.Columns.Add(CodTarjeta)
        dtTarjeta.Columns.Add(NumTarjeta)
        dtTarjeta.Columns.Add(TipoTarjeta)
        dtTarjeta.Columns.Add(Numero)
    End Sub
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()

        Dim keys(1) As DataColumn
        Dim Linea As DataColumn = New DataColumn("Linea", GetType(System.Int32))
        Dim NumNotaCredito As DataColumn = New DataColumn("Numero", GetType(System.String))

        dtNotaCredito.Columns.Add(Linea)
        keys(0) = Linea
        dtNotaCredito.PrimaryKey = keys
        dtNotaCredito.Columns.Add(NumNotaCredito)
    End Sub
    Private Sub MakeTableDeposito()
        dtDeposito = New DataTable("dtDepositos")
        dtDeposito.Clear()

        Dim keys(1) As DataColumn
        Dim Linea As DataColumn = New DataColumn("Linea", GetType(System.Int32))
        Dim CodBanco As DataColumn = New DataColumn("CodBanco", GetType(System.Int32))
        Dim Banco As DataColumn = New DataColumn("Banco", GetType(System.String))
        Dim NumCuenta As DataColumn = New DataColumn("NumCuenta", GetType(System.String))
        Dim Numero As DataColumn = New DataColumn("Numero", GetType(System.String))
        Dim CodTipoCredito As DataColumn = New DataColumn("CodTipoCredito", GetType(System.Int32))
        Dim Fecha As DataColumn = New DataColumn("Fecha", GetType(System.String))

        dtDeposito.Columns.Add(Linea)
        keys(0) = Linea
        dtDeposito.PrimaryKey = keys
        dtDeposito.Columns.Add(CodBanco)
        dtDeposito.Columns.Add(Banco)
        dtDeposito.Columns.Add(NumCuenta)
        dtDeposito.Columns.Add(Numero)
        dtDeposito.Columns.Add(CodTipoCredito)
        dtDeposito.Columns.Add(Fecha)
    End Sub

    Private Sub CargarFormacobro()
        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(TextBox1.Text))
        dtCheque = sentVentas.DsRecorrerCheque(Val(TextBox1.Text))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(TextBox1.Text))
        dtDeposito = sentVentas.DsRecorrerDeposito(Val(TextBox1.Text))
    End Sub
    Private Sub CargarFormaDeCobro(ByVal Codingreso As String)
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        MakeTableDeposito()
        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(Codingreso))
        dtCheque = sentVentas.DsRecorrerCheque(Val(Codingreso))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(Codingreso))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(Codingreso))
        dtDeposito = sentVentas.DsRecorrerDeposito(Val(Codingreso))
    End Sub
    Private Sub limpiarFormaCobro()
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtDeposito.Rows.Clear()
    End Sub
    Private Sub TextBox27_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox27_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox27.KeyPress
        If Asc(e.KeyChar) = 13 Then
            TextBox31.Focus()
        End If

        If Asc(e.KeyChar) = 42 Then
            Call Buscar_Tabla_Ultimo("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox27.Tag = Campo_clave_tablas
                Me.TextBox27.Text = Campo_numero_tablas
                Me.Label56.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox27_Validated(sender As Object, e As EventArgs) Handles TextBox27.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox27, Label56, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", Principal.EmpCodigo))
    End Sub
    Private Sub TextBox28_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub
    Private Sub TextBox28_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox30.Focus()
        End If

        If KeyAscii = 42 And Me.TextBox28.ReadOnly = False Then
            Call Buscar_Tabla_Ultimo("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Buscar MEDICO", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox28.Tag = Campo_clave_tablas
                Me.TextBox28.Text = Campo_numero_tablas
                Me.Label59.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox28_Validated(sender As Object, e As EventArgs) Handles TextBox28.Validated
        If cmdGrabar.Enabled Then
            If TextBox28.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código del Médico")
                TextBox28.Focus()
            Else
                TextBox28.Text = TextBox28.Text.ToUpper
                Me.Label59.Text = ""
                TextBox28.Tag = sentFuncion.Validar_Tabla("CODMEDICO", "MEDICO", "NUMMEDICO", TextBox28.Text, EmpCodigo)

                If TextBox28.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox28.Focus()
                Else
                    Me.Label59.Text = sentFuncion.Descripcion_Tabla("DESMEDICO", "MEDICO", "NUMMEDICO", TextBox28.Text, EmpCodigo)
                End If
            End If
        End If
    End Sub
    Private Function AgregarFichaCliente() As Integer
        Dim Letras As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" + Chr(8) + Chr(13) + Chr(32)
        Dim Resultado As Integer
        Dim Numentrada As String = ""
        Dim Xaux As Integer

        Do

            Numentrada = InputBox("Ingrese la ficha correspondiente a la sucursal", "Clientes - Ficha", Numentrada)
            Numentrada = Numentrada.ToUpper
            Numentrada = Numentrada.Trim
        Loop While (Numentrada.Trim.Length > 13 And (sentFuncion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMFICHA", Me.TextBox2.Tag, EmpCodigo) <> Me.txtNumSucursal.Tag And (sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS", "CODCLIENTE", Me.TextBox2.Tag, EmpCodigo & " AND CODSUCURSAL = " & Me.txtNumSucursal.Tag) <> "0" Or sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS", "CODCLIENTE", Me.TextBox2.Tag, EmpCodigo & " AND CODSUCURSAL = " & Me.txtNumSucursal.Tag) <> "0")))

        If Numentrada.Trim <> "" Then
            If (sentFichas.Insertar(Val(Me.TextBox2.Tag), Me.Label19.Text.Trim, Me.txtNumSucursal.Tag, Me.lblDescripSuc.Text, Numentrada, UsuCodigo, EmpCodigo)) Then
                MsgBox("Ficha actualizada", MsgBoxStyle.OkOnly, "Aviso")
                Resultado = 1
            Else
                MsgBox("Ficha no fue actualizada")
                TextBox2.Focus()
            End If
        Else
        End If
        Return Resultado
    End Function
    Private Sub TextBox30_Validated(sender As Object, e As EventArgs) Handles TextBox30.Validated
        If cmdGrabar.Enabled Then
            If TextBox30.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de MEDICO")
                TextBox30.Focus()
            Else
                TextBox30.Text = TextBox30.Text.ToUpper
                Me.Label60.Text = ""
                TextBox30.Tag = sentFuncion.Validar_Tabla("CODMEDICO", "MEDICO", "MEDICOTECNICO = 1 AND NUMMEDICO", TextBox30.Text, EmpCodigo)
                If TextBox30.Tag = 0 Then
                    Mensaje("Codigo corresponde a un médico...Verifique!!!")
                    TextBox30.Focus()
                Else
                    Me.Label60.Text = sentFuncion.Descripcion_Tabla("DESMEDICO", "MEDICO", "MEDICOTECNICO = 1 AND NUMMEDICO", TextBox30.Text, EmpCodigo)
                End If
            End If
        End If
    End Sub
    Private Sub TextBox30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox32.Focus()
        End If

        If KeyAscii = 42 And Me.TextBox30.ReadOnly = False Then
            Call Buscar_Tabla_Ultimo("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Buscar MEDICO", "MEDICOTECNICO = 1 and CODEMPRESA =", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox30.Tag = Campo_clave_tablas
                Me.TextBox30.Text = Campo_numero_tablas
                Me.Label60.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox30_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox28.Focus()
            Case Keys.Down
                TextBox32.Focus()
        End Select
    End Sub
    Private Sub TextBox31_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox32_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub
    Private Sub TextBox32_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox23.Focus()
        End If

        If KeyAscii = 42 And Me.TextBox7.ReadOnly = False Then
            Call Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "ESTADOVENDEDOR <> 1 AND TELEMARKETING = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox32.Tag = Campo_clave_tablas
                Me.TextBox32.Text = Campo_numero_tablas
                Me.Label64.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox32_Validated(sender As Object, e As EventArgs) Handles TextBox32.Validated
        If cmdGrabar.Enabled Then
            If TextBox32.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Vendedor")
                TextBox32.Focus()
            Else
                TextBox32.Text = TextBox32.Text.ToUpper
                Me.Label64.Text = ""
                TextBox32.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox32.Text, EmpCodigo)
                If TextBox32.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox32.Focus()
                Else

                    If sentFuncion.Validar_Tabla("ESTADOVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox32.Tag, EmpCodigo) <> 0 Then
                        Mensaje("Vendedor Inactivo. Favor Verifique")
                        TextBox32.Focus()
                    End If

                    If sentFuncion.Validar_Tabla("TELEMARKETING", "VENDEDOR", "CODVENDEDOR", TextBox32.Tag, EmpCodigo) = 0 Then
                        Mensaje("Vendedor No es de TeleMarketing")
                        TextBox32.Focus()
                    End If
                    Me.Label64.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox32.Text, EmpCodigo)
                End If
            End If
        End If
    End Sub
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub
    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub
    Private Sub txtNumSucursal_TextChanged(sender As Object, e As EventArgs) Handles txtNumSucursal.TextChanged

    End Sub
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
End Namespace
