Option Compare Text

Imports Funcion
Imports BD

Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

    Private Sub ArmarConsulta()
        condiciones = ""

        If TextBox14.Text <> "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & TextBox14.Tag & "' AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If

        If TextBox14.Text <> "0" And TextBox15.Text = "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & TextBox14.Tag & "' "
        End If

        If TextBox14.Text = "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If


        If TextBox16.Text <> "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & TextBox16.Tag & "' AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If

        If TextBox16.Text <> "0" And TextBox18.Text = "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & TextBox16.Tag & "' "
        End If

        If TextBox16.Text = "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If


        If TextBox20.Text <> "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones & "AND V.CODVENTA >= '" & TextBox20.Tag & "' AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If

        If TextBox20.Text <> "0" And TextBox22.Text = "0" Then
            condiciones = condiciones & "AND V.CODVENTA >= '" & TextBox20.Tag & "' "
        End If

        If TextBox20.Text = "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones & "AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If


    End Sub

    Public Function validaciones() As Boolean

        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 And TextBox15.Text <> "0" Then
            If Not (IsNumeric(TextBox14.Text) And (IsNumeric(TextBox15.Text))) Then
                If TextBox14.Text > TextBox15.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            Else
                If Val(TextBox14.Text) > Val(TextBox15.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox16.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 And TextBox18.Text <> "0" Then
            If Not (IsNumeric(TextBox16.Text) And (IsNumeric(TextBox18.Text))) Then
                If TextBox16.Text > TextBox18.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            Else
                If Val(TextBox16.Text) > Val(TextBox18.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If

        Return True

    End Function

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        If validaciones() = True Then
            ArmarConsulta()
            Try
                InformeEntregas()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            limpiar_informe()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = True
        limpiar_informe()
        TextBox14.Focus()
    End Sub

    Private Sub cmdCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCerrar.Click
        GroupBox2.Visible = False
        limpiar_informe()
    End Sub

    Private Sub dgDetVentas_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetVentas.MouseUp
        Try

            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitInfo As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            Linea_1 = dgDetVentas.Item(myHitInfo.Row, 0) '0 es el indice de la columna
            dgDetVentas.Select(myHitInfo.Row)
            CargarLinea1()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        RadioButton1.Checked = False
        Panel2.Visible = True
        RadioButton1.Visible = True
        PictureBox3.Visible = True
        Borrar2.Visible = True
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
        GroupBox3.Visible = False
    End Sub

    Private Sub dgDetEntregas_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetEntregas.MouseUp
        Try

            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitInfo As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            Linea_2 = dgDetEntregas.Item(myHitInfo.Row, 0) '0 es el indice de la columna
            dgDetEntregas.Select(myHitInfo.Row)
            CargarLinea2()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click

        If detEntregaDetVentas.Rows.Count = 0 Then
            Mensaje("No existe registro que eliminar")
            Exit Sub
        End If

        If TextBox34.Text = "" Then
            Mensaje("Seleccione una linea para eliminar")
            Exit Sub
        End If

        Dim frMen As New frmMensaje
        frMen.lblMensaje.Text = "Desea eliminar esta entrega, de este producto y en esta fecha"
        frMen.ShowDialog()

        If frMen.DialogResult = Windows.Forms.DialogResult.Yes Then
            If Me.sentEntregaMercaderia.Eliminar(TextBox1.Text, TextBox25.Tag, 4, EmpCodigo,
                  TextBox28.Text, RTrim(TextBox34.Text), TextBox27.Tag, "", "") = True Then
                Mensaje("Registro eliminado correctamente")
                CargarDetalle()
                CargarDetalleVenta()
                limpiarDetalleEnt()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        frMen.Dispose()
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click

        Dim frMen As New frmMensaje
        frMen.lblMensaje.Text = "Desea eliminar todas las entregas de este producto"
        frMen.ShowDialog()

        If frMen.DialogResult = Windows.Forms.DialogResult.Yes Then
            If Me.sentEntregaMercaderia.Eliminar(Val(TextBox4.Tag), TextBox25.Tag, 2, EmpCodigo, 0, UsuCodigo, 0, "", "") = True Then
                Mensaje("Registro eliminado correctamente")
                CargarDetalle()
                CargarDetalleVenta()
                limpiarDetalleEnt()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        frMen.Dispose()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        Eliminar()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            Dim i As Integer
            Dim filas As Integer
            Dim cantPreparada As Decimal
            Dim cantEntregada As Decimal

            filas = detEntrega.Rows.Count
            For i = 1 To filas
                If CargarSINOP = "SI" Then
                    detEntrega.Rows(i - 1)("CantidadAEntregar") = (detEntrega.Rows(i - 1)("CantidadVentas") - detEntrega.Rows(i - 1)("CantidadEntregada"))
                    detEntrega.Rows(i - 1)("CantidadEntregada") = detEntrega.Rows(i - 1)("CantidadVentas")
                    detEntrega.Rows(i - 1)("Pendientes") = 0
                Else

                    cantPreparada = detEntrega.Rows(i - 1)("CantidadPreparada")
                    cantEntregada = detEntrega.Rows(i - 1)("Pendientes")
                    If cantPreparada > cantEntregada Then
                        If cantPreparada > 0 Then
                            If cantEntregada = 0 Then
                                'Aqui pregunto si no hay cantidad entregada
                                detEntrega.Rows(i - 1)("CantidadAEntregar") = 0
                                detEntrega.Rows(i - 1)("CantidadEntregada") = detEntrega.Rows(i - 1)("CantidadVentas")
                                detEntrega.Rows(i - 1)("Pendientes") = 0
                            End If
                        End If
                    Else
                        If cantPreparada > 0 Then
                            'Aquí no hay diferencia ya que la cantidad preparada es menor o igual que la cantidad entregada
                            detEntrega.Rows(i - 1)("CantidadAEntregar") = detEntrega.Rows(i - 1)("CantidadPreparada")
                            detEntrega.Rows(i - 1)("CantidadEntregada") = detEntrega.Rows(i - 1)("CantidadPreparada")
                            detEntrega.Rows(i - 1)("Pendientes") = 0
                        End If
                    End If

                End If
            Next
        Else
            TextBox9.Focus()
        End If


    End Sub

    Private Sub CalculosOriginal()
        dr = sentEntregaMercaderia.Producto_Ventas(Val(TextBox9.Tag), TextBox1.Text)
        Try
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        Else
            Do While dr.Read
                TxtMoneda3.Text = dr("CANTIDADVENTA")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            Loop
            If TxtMoneda13.Text = "" Then
                TxtMoneda13.Text = 0
            End If


            cantVendida = TxtMoneda3.Text
            cantEntregada = aux3.Text
            cantEntrega = TxtMoneda13.Text

            cantPendiente = cantVendida - (cantEntrega + cantEntregada)

            If TextBox38.Tag > 0 Then
                Dim cantElabOrden1, cantEntregada1 As Decimal

                cantElabOrden1 = sentEntregaMercaderia.Producto_Orden(Val(TextBox9.Tag), TextBox38.Tag)
                cantEntregada1 = sentEntregaMercaderia.Entrega_OrdenT(Val(TextBox9.Tag), TextBox38.Tag)
                If cantElabOrden1 < cantEntrega + cantEntregada1 Then
                    Mensaje("No puede entregar mas de lo ordenado." & vbCrLf & "Verifique!")
                    TxtMoneda13.Text = cantElabOrden1 - cantEntregada1
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    cantEntrega = Math.Round(cantElabOrden1 - cantEntregada1, 2)
                    cantPendiente = cantVendida - (cantEntrega + cantEntregada)
                End If
            End If

            If cantVendida < cantEntregada + Math.Abs(cantPendiente) + cantEntrega Then
                Mensaje("No puede entregar mas de lo que vendió...Verifique!!!")
                TxtMoneda2.Text = 0
                TxtMoneda4.Text = 0
                TxtMoneda3.Text = 0
                TextBox8.Text = ""
                TextBox9.Text = ""
                TextBox10.Text = ""
                cantPendiente = detEntrega.Rows(Linea - 1)("Pendientes")
                cantEntrega = 0
                cantEntregada = detEntrega.Rows(Linea - 1)("CantidadEntregada")
                TxtMoneda13.Focus()
            Else
                If cantEntrega > 0 Then
                    detEntrega.Rows(Linea - 1)("CantidadAEntregar") = cantEntrega
                    detEntrega.Rows(Linea - 1)("CantidadEntregada") = detEntrega.Rows(Linea - 1)("CantidadEntregada") + cantEntrega
                    detEntrega.Rows(Linea - 1)("Pendientes") = cantPendiente
                    detEntrega.Rows(Linea - 1)("TotalEntrega") = cantEntregada + cantEntrega
                End If
            End If
        End If
        Finally
        dr.Close()
        End Try

    End Sub

    Private Sub Calculos()

        dr = sentEntregaMercaderia.Producto_Ventas(Val(TextBox9.Tag), TextBox1.Text)
        Dim cantElab As Decimal
        Try
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
            Exit Sub
        Else
            Do While dr.Read
                TxtMoneda3.Text = dr("CANTIDADVENTA")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            Loop
            If TxtMoneda13.Text = "" Then
                TxtMoneda13.Text = 0
            End If


            cantVendida = TxtMoneda3.Text
            cantEntregada = aux3.Text
            cantEntrega = TxtMoneda13.Text

            cantPendiente = cantVendida - (cantEntrega + cantEntregada)

            cantElab = TxtMoneda14.Text
        End If

        If TextBox38.Tag > 0 Then
            Dim cantElabOrden1, cantEntregada1 As Decimal

            cantElabOrden1 = sentEntregaMercaderia.Producto_Orden(Val(TextBox9.Tag), TextBox38.Tag)
            cantEntregada1 = sentEntregaMercaderia.Entrega_OrdenT(Val(TextBox9.Tag), TextBox38.Tag)
            If cantElabOrden1 < cantEntrega + cantEntregada1 Then
                Mensaje("No puede entregar mas de lo ordenado." & vbCrLf & "Verifique!")
                TxtMoneda13.Text = cantElabOrden1 - cantEntregada1
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cantEntrega = Math.Round(cantElabOrden1 - cantEntregada1, 2)
                cantPendiente = cantVendida - (cantEntrega + cantEntregada)
            End If
        End If

        If cantVendida < cantEntregada + Math.Abs(cantPendiente) + cantEntrega Then
            Mensaje("No puede entregar mas de lo que vendió...Verifique!!!")
            TxtMoneda2.Text = 0
            TxtMoneda4.Text = 0
            TxtMoneda3.Text = 0
            TextBox8.Text = ""
            TextBox9.Text = ""
            TextBox10.Text = ""
            cantPendiente = detEntrega.Rows(Linea - 1)("Pendientes")
            cantEntrega = 0
            cantEntregada = detEntrega.Rows(Linea - 1)("CantidadEntregada")
            TxtMoneda13.Focus()
        Else

            If cantEntrega <> cantElab Then
                Mensaje("Debe de entregar la cantidad preparada." & vbCrLf & "Verifique!")
                TxtMoneda13.Text = cantElab
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                detEntrega.Rows(Linea - 1)("CantidadAEntregar") = cantElab
                detEntrega.Rows(Linea - 1)("CantidadEntregada") = cantElab
                detEntrega.Rows(Linea - 1)("Pendientes") = 0
                detEntrega.Rows(Linea - 1)("TotalEntrega") = cantEntregada + cantElab
            Else
                detEntrega.Rows(Linea - 1)("CantidadAEntregar") = cantEntrega
                detEntrega.Rows(Linea - 1)("CantidadEntregada") = detEntrega.Rows(Linea - 1)("CantidadEntregada") + cantEntrega
                detEntrega.Rows(Linea - 1)("Pendientes") = 0
                detEntrega.Rows(Linea - 1)("TotalEntrega") = cantEntregada + cantEntrega
            End If
        End If
        Finally
        dr.Close()
        End Try

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox3.Visible = True
        RadioButton1.Visible = False
        PictureBox3.Visible = False
        Panel2.Visible = False
        TextBox34.Text = ""
    End Sub

    Private Sub AsignarChofer()
        TextBox33.DataBindings.Clear()
        Label54.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentEntregaMercaderia.BuscaChofer(TextBox32.Tag, EmpCodigo)
        TextBox33.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "table.CODCHOFER"))

        TextBox33.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.NUMCHOFER"))
        Label54.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.DESCHOFER"))

        TextBox33.DataBindings.Clear()
        Label54.DataBindings.Clear()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
    End Sub

    Private Sub TextBox38_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox38.TextChanged
        If cmdGrabar.Enabled = True Then
            If TextBox38.Text.Trim <> "" Then
                CheckBox1.Enabled = False
            Else
                CheckBox1.Enabled = True
            End If
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox41_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox41.TextChanged

    End Sub

    Private Sub TextBox41_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox41.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox41.Text = "" Then Exit Sub
            If Not IsNumeric(TextBox41.Text) Then Exit Sub
            If Convert.ToInt32(CDec(TextBox41.Text)) = CDec(TextBox41.Text) Then
                TextBox42.Text = System.Math.Round((CDec(TextBox41.Text) / 11), 0)
            Else
                TextBox42.Text = System.Math.Round((CDec(TextBox41.Text) / 11), 2)
            End If
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

    End Sub

    Private Sub TextBox37_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox37.TextChanged

    End Sub

End Class
End Namespace
