Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Funcion.Buscador
Imports System.Drawing.Color

Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form


    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox21.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            If True Then
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA", "", "", "", "", "", "", "", "", "", "", "", "", "")
                Me.TextBox20.DataBindings.Clear()
                ds.Dispose()
                ds.Clear()

                ds = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)
                Me.TextBox20.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
                TextBox20.Text = TextBox20.Text.Trim
                TextBox20.Tag = Campo_clave_tablas
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Button2.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            If True Then
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA", "", "", "", "", "", "", "", "", "", "", "", "", "")
                Me.TextBox22.DataBindings.Clear()
                ds.Dispose()
                ds.Clear()

                ds = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)
                Me.TextBox22.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
                TextBox22.Text = TextBox22.Text.Trim
                TextBox22.Tag = Campo_clave_tablas
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If CheckBox1.Checked = False Then
                TextBox9.Focus()
            Else
                Me.cmdGrabar.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub

    Private Sub TxtMoneda13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim abc As String = "0123456789" & Chr(8) & Chr(13) & " "

        If InStr(abc, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox30.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox30.Text.Length = 2 Or TextBox30.Text.Length = 5) Then
            TextBox30.AppendText("/")
        End If

        If KeyAscii = 13 Then
            TextBox31.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox31_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox31.Text.Length = 2 Or TextBox31.Text.Length = 5) Then
            TextBox31.AppendText("/")
        End If

        If KeyAscii = 13 Then
            TextBox32.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox32_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                TextBox33.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "Vehiculo", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox32.Tag = Campo_clave_tablas
                TextBox32.Text = Campo_numero_tablas
            End If

            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox33_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox37.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Chofer", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox33.Tag = Campo_clave_tablas
                TextBox33.Text = Campo_numero_tablas
            End If

            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox35_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox32.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", " REMISION = 1  AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox35.Tag = Campo_clave_tablas
                TextBox35.Text = Campo_numero_tablas
            End If

            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox37_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox37.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim letras = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(letras, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox40.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "RTRIM(DESSUCURSAL)", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Punto de Entrega", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas <> 0 Then
                    TextBox37.Tag = Campo_clave_tablas
                    TextBox37.Text = Campo_numero_tablas
                    Label59.Text = Campo_descripcion_tablas
                Else
                    TextBox37.Tag = 0
                    TextBox37.Text = ""
                    Label59.Text = ""
                End If

                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox38_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox38.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringNumeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                If TextBox38.Text.Trim <> "" Then
                    TextBox9.Focus()
                Else
                    TextBox39.Focus()
                End If
                KeyAscii = 0
            End If

            If KeyAscii = 42 Then
                If TextBox4.Tag > 0 Then

                    Buscar_Tabla_Ultimo("ORDENTRANSFERENCIA OT inner join TIPOCOMPROBANTE TC on OT.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "convert(varchar(10), OT.FECHA, 103)", "OT.CODORDENTRANSFER", "OT.NUMORDEN", "Buscar Orden de Transferencia", "OT.CODVENTA = " & TextBox4.Tag & " and OT.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "")

                    If Campo_clave_tablas <> 0 Then
                        TextBox38.Text = Campo_numero_tablas
                        TextBox38.Tag = Campo_clave_tablas
                        Label61.Text = Campo_descripcion_tablas

                    End If
                End If

                KeyAscii = 0
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress

    End Sub

    Private Sub GroupBox7_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBox1_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                If CheckBox1.Checked = True Then
                    Me.cmdGrabar.Focus()
                Else
                    Me.CheckBox1.Focus()
                End If
        End Select
    End Sub


    Private Sub TextBox3_Validated(sender As Object, e As EventArgs)

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        If TextBox3.Text.Length > 0 Then
            If Not TextBox3.Tag = 0 Then
                Dim exist As Integer = sentFuncion.ExecuteScalar("SELECT  CODCOMPROBANTE FROM TIPOCOMPROBANTE TC WHERE EXISTS (SELECT DISTINCT CODCOMPROBANTE FROM VENTAS V WHERE V.CODCOMPROBANTE = TC.CODCOMPROBANTE ) AND TC.CODCOMPROBANTE = " & TextBox3.Tag)
                Dim existTransf As Integer = sentFuncion.ExecuteScalar("SELECT  CODCOMPROBANTE FROM TIPOCOMPROBANTE TC WHERE EXISTS (SELECT DISTINCT CODCOMPROBANTE FROM TRANFERENCIA T WHERE T.CODCOMPROBANTE = TC.CODCOMPROBANTE ) AND TC.CODCOMPROBANTE = " & TextBox3.Tag)
                Me.Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox3.Text, EmpCodigo)

                If Label20.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If

                venta = 0
                transf = 0
                If exist > 0 Then
                    venta = 1
                ElseIf existTransf > 0 Then
                    transf = 1
                End If

                If venta = 0 And transf = 0 Then
                    Mensaje("Este comprobante no se puede utilizar en esta PANTALLA")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If

            End If
        End If

        Principal.nomImpresora = ""
        Try
            dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, EmpCodigo, SucCodigo)
            Try
                While dr.Read()
                    Timbrado = dr("nrotimbrado")
                End While
            Catch

            Finally
                dr.Close()
            End Try

        Catch

        End Try

    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated

#Region " Validacion "

        If Me.cmdGrabar.Enabled Then

            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub
            End If
            Dim anulado As Long = 0

            Dim tipocomprobante As Long

            Dim i As Boolean = True
            Dim CantidadTotalEntregada As Long = 0
            Dim CantidadNOTotalEntregada As Long = 0

            tipocomprobante = TextBox3.Tag

            If venta = 1 Then
                TextBox5.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAVENTA,103)", "VENTAS", "CODCOMPROBANTE = " & tipocomprobante & "AND NUMVENTA", TextBox4.Text, EmpCodigo)
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & tipocomprobante & "  ")
                TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & tipocomprobante & " ")
            ElseIf transf = 1 Then

                existeCompro = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo & " AND FECHATRANSFERENCIA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & tipocomprobante & "  ")
                TextBox1.Text = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo & " AND FECHATRANSFERENCIA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & tipocomprobante & " ")
            End If

            If venta = 1 Then
                dr = sentEntregaMercaderiaManualDE.drDetalleRemision2(Val(TextBox1.Text), venta)
            ElseIf transf = 1 Then
                dr = sentEntregaMercaderiaManualDE.drDetalleRemisionTransf(Val(TextBox1.Text), venta)
            End If


            If venta = 1 Then

                anulado = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Me.existeCompro, EmpCodigo)

                If anulado = 1 Then
                    Mensaje("Este comprobante ya fue facturado, no se puede entregar")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                    If dr IsNot Nothing Then dr.Close()
                    Exit Sub
                End If

            Else
                anulado = sentFuncion.Validar_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", Me.existeCompro, EmpCodigo)

                If anulado = 0 Then
                    Mensaje("Este comprobante uya no existe dentro de las TRANSFERENCIAS")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                    If dr IsNot Nothing Then dr.Close()
                    Exit Sub

                End If

            End If

            If venta = 1 Then

                If dr.HasRows = True Then

                    While dr.Read()

                        If dr.Item("CANTIDADVENTA") = dr.Item("CANTIDADENTREGA") Then
                            CantidadTotalEntregada = CantidadTotalEntregada + 1
                        Else
                            CantidadNOTotalEntregada = CantidadNOTotalEntregada + 1
                            i = False
                        End If

                    End While


                    dr.Close()

                Else
                    i = False
                End If
                '.................................................................................... VENTA
            ElseIf transf = 1 Then
                If dr.HasRows = True Then

                    While dr.Read()

                        If dr.Item("CANTIDADTRANFERENCIA") = dr.Item("CANTIDADENTREGA") Then
                            CantidadTotalEntregada = CantidadTotalEntregada + 1
                        Else
                            CantidadNOTotalEntregada = CantidadNOTotalEntregada + 1
                            i = False
                        End If

                    End While


                    dr.Close()

                Else
                    i = False
                End If
                '..........................................................................................TRANSF
            End If
            If existeCompro = 0 Then
                Mensaje("Comprobante  no Existe, VERIFIQUE LA FECHA DEL MISMO ")
                TextBox5.Focus()
            Else

                Dim existeEnRemision As Integer

                If venta = 1 Then
                    existeEnRemision = sentFuncion.Validar_Tabla("CODVENTA", "REMISION", "CODVENTA", Me.existeCompro, EmpCodigo)
                ElseIf transf = 1 Then
                    existeEnRemision = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "REMISION", "CODTRANSFERENCIA", Me.existeCompro, EmpCodigo)
                End If

                If i = False Then
                    Dim Existe As String
                    Existe = TextBox1.Text

                    If venta = 1 Then
                        CargarDatosComprobante(Existe)
                    ElseIf transf = 1 Then
                        CargarDatosComprobantetranf(Existe)
                    End If

                    Me.DeshabilitarBotones()
                    Me.TextBox6.Focus()
                Else
                    Mensaje("Este comprobante ya fue entregado en su totalidad")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                    Exit Sub
                End If
            End If
            If transf = 1 Then
                Label1.Text = "Sucursal Destino"
                Label28.Visible = False
                TextBox7.Visible = False
            Else
                Label1.Text = "Cliente"
                Label28.Visible = True
                TextBox7.Visible = True
            End If
        End If

#End Region

    End Sub

    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated

        If Me.cmdGrabar.Enabled Then

            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub
            End If

            Dim anulado As Long = 0

            Dim tipocomprobante As Long

            Dim i As Boolean = True
            Dim CantidadTotalEntregada As Long = 0
            Dim CantidadNOTotalEntregada As Long = 0

            tipocomprobante = TextBox3.Tag

            If venta = 1 Then
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & tipocomprobante & "  ")
                TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & tipocomprobante & " ")
            ElseIf transf = 1 Then
                existeCompro = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo & " AND FECHATRANSFERENCIA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & tipocomprobante & "  ")
                TextBox1.Text = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo & " AND FECHATRANSFERENCIA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & tipocomprobante & " ")
            End If
            If venta = 1 Then
                dr = sentEntregaMercaderiaManualDE.drDetalleRemision2(Val(TextBox1.Text), venta)
            ElseIf transf = 1 Then
                dr = sentEntregaMercaderiaManualDE.drDetalleRemisionTransf(Val(TextBox1.Text), transf)
            End If

            If venta = 1 Then

                anulado = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Me.existeCompro, EmpCodigo)

                If anulado = 1 Then
                    Mensaje("Este comprobante se encuentra anulado, no se puede entregar")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                    If dr IsNot Nothing Then dr.Close()
                    Exit Sub
                End If
            ElseIf transf = 1 Then
                anulado = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", Me.existeCompro, EmpCodigo)

                If anulado = 0 Then
                    Mensaje("Este comprobante se encuentra anulado, no se puede entregar")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                    If dr IsNot Nothing Then dr.Close()
                    Exit Sub
                End If
            End If

            If venta = 1 Then
                If dr.HasRows = True Then

                    While dr.Read()

                        If dr.Item("CANTIDADVENTA") = dr.Item("CANTIDADENTREGA") Then
                            CantidadTotalEntregada = CantidadTotalEntregada + 1
                        Else
                            CantidadNOTotalEntregada = CantidadNOTotalEntregada + 1
                            i = False
                        End If

                    End While


                    dr.Close()

                Else
                    i = False
                End If
            ElseIf transf = 1 Then
                If dr.HasRows = True Then

                    While dr.Read()

                        If dr.Item("CANTIDADTRANFERENCIA") = dr.Item("CANTIDADENTREGA") Then
                            CantidadTotalEntregada = CantidadTotalEntregada + 1
                        Else
                            CantidadNOTotalEntregada = CantidadNOTotalEntregada + 1
                            i = False
                        End If

                    End While


                    dr.Close()

                Else
                    i = False
                End If
            End If

            Dim existeEnRemision As Integer

            If venta = 1 Then
                existeEnRemision = sentFuncion.Validar_Tabla("CODVENTA", "REMISION", "CODVENTA", Me.existeCompro, EmpCodigo)
            ElseIf transf = 1 Then
                existeEnRemision = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "REMISION", "CODTRANSFERENCIA", Me.existeCompro, EmpCodigo)
            End If

            If i = False Then
                Dim Existe As String
                Existe = TextBox1.Text
                If venta = 1 Then
                    CargarDatosComprobante(Existe)
                ElseIf transf = 1 Then
                    CargarDatosComprobantetranf(Existe)
                End If
                Me.DeshabilitarBotones()

                Me.TextBox4.Enabled = False
                Me.TextBox3.Enabled = False
                Me.TextBox5.Enabled = False
                Me.TextBox6.Focus()
            Else
                Mensaje("Ese comprabante ya fue entregado en su totalidad")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If

            If transf = 1 Then
                Label1.Text = "Sucursal Destino:"
                Label28.Visible = False
                TextBox7.Visible = False
            End If
        End If

    End Sub

End Class
End Namespace
