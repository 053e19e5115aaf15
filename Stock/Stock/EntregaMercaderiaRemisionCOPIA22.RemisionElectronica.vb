Imports FacturacionElectronica
Imports FnFE
Imports sentControlador

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form

    Dim Linea As Integer
    Dim EstadoDetalle As Integer

    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents dgDetalle As DataGrid
    Friend WithEvents CheckBox1 As CheckBox

    Private Sub TextBox41_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox41.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox40.Focus()
            Case Keys.Down
                TextBox42.Focus()
        End Select
    End Sub

    Private Sub TextBox38_Disposed(sender As Object, e As EventArgs) Handles TextBox38.Disposed

    End Sub

    Private Sub TextBox42_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox42.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox37.Focus()
                e.Handled = True
            Case Keys.Down
                CheckBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox41_ModifiedChanged(sender As Object, e As EventArgs) Handles TextBox41.ModifiedChanged

    End Sub

    Private Sub TextBox32_TextChanged(sender As Object, e As EventArgs) Handles TextBox32.TextChanged

    End Sub

    Private Sub TextBox39_Validated(sender As Object, e As EventArgs) Handles TextBox39.Validated

    End Sub

    Private Sub TextBox40_Validated(sender As Object, e As EventArgs) Handles TextBox40.Validated

        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox40.Text.Trim = "" Then
            Mensaje("Debe ingresar el km a recorrer")
            TextBox40.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub TextBox40_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox40.Validating

    End Sub

    Private Sub cmb_motivoemision_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_motivoemision.SelectedIndexChanged

    End Sub

    Private Sub TextBox41_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox41.KeyUp

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub


    Private Sub TextBox42_Validated(sender As Object, e As EventArgs) Handles TextBox42.Validated

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        If TxtResponsableremision.Tag = 0 Or TxtResponsablecosto.Tag = 0 Or TxtCondicionnegociacion.Tag = 0 Or cmb_motivoemision.SelectedValue = 0 Then
            Mensaje("Verifique los datos de la remision")
            PanelFE.BringToFront()
            PanelFE.Visible = True
            TxtResponsablecosto.Focus()
        Else
            PanelFE.SendToBack()
            PanelFE.Visible = False
            TextBox9.Focus()
        End If

    End Sub

    Private Sub TxtResponsablecosto_TextChanged(sender As Object, e As EventArgs) Handles TxtResponsablecosto.TextChanged
    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click

        TextBox35_Validated(Nothing, Nothing)
        TextBox29_Validated(Nothing, Nothing)
        If Val(TextBox1.Text) = 0 Then
            Mensaje("No existe una Remision seleccionada para imprimir")
            Exit Sub
        End If

        If sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, Principal.EmpCodigo, True) = 1 Then
            ImpRemElectronico(Val(TextBox1.Text))
        Else
            ImprimirComprobante(Val(TextBox1.Text))
        End If
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TxtResponsableremision_TextChanged(sender As Object, e As EventArgs) Handles TxtResponsableremision.TextChanged

    End Sub

    Private Sub TextBox30_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub TextBox35_TextChanged(sender As Object, e As EventArgs) Handles TextBox35.TextChanged

    End Sub

    Private Sub TxtCondicionnegociacion_TextChanged(sender As Object, e As EventArgs) Handles TxtCondicionnegociacion.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub Volcar1_Click(sender As Object, e As EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        EliminarDetalle()
    End Sub

    Private Sub lblDatoComprobanteDE_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblDatoComprobanteDE.LinkClicked
        If sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, Principal.EmpCodigo, True) = 1 Then

            Dim existefacturacionElectronica As New DatosComprobanteDE(Val(TextBox1.Text), NotaRemisionDE.getDatosTabla(False), Principal.UsuCodigo, Principal.EmpCodigo, Principal.NumSistemas)
            existefacturacionElectronica.ShowDialog()
            existefacturacionElectronica.Dispose()

        End If
    End Sub

    Private Sub TxtOtromotivo_TextChanged(sender As Object, e As EventArgs) Handles TxtOtromotivo.TextChanged

    End Sub


    Private Sub btn_consultarNDObvatro_Click(sender As Object, e As EventArgs) Handles btn_consultarNDObvatro.Click
        ConsultaTalvotiaNDB()
    End Sub

    Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub txt_Obvatro_TextChanged(sender As Object, e As EventArgs) Handles txt_Obvatro.TextChanged

    End Sub

    Private Sub Label64_Click(sender As Object, e As EventArgs) Handles Label64.Click

    End Sub

    Private Sub Label66_Click(sender As Object, e As EventArgs) Handles Label66.Click

    End Sub

    Private Sub Fecha1_TextChanged(sender As Object, e As EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Label62_Click(sender As Object, e As EventArgs) Handles Label62.Click

    End Sub

    Private Sub Fecha2_TextChanged(sender As Object, e As EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Label9_Click(sender As Object, e As EventArgs) Handles Label9.Click

    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click

    End Sub

    Private Sub cmdenviarmail_Click(sender As Object, e As EventArgs) Handles cmdenviarmail.Click

        Dim codRemision As Long = CLng(Val(TextBox1.Text))
        If sentFuncion.Descripcion_Tabla("ESTADOSET", "REMISIONDE", "CODREMISION = " & codRemision.ToString() & " -------", 1, Principal.EmpCodigo, True).ToLower = "aprobado" Then
            Mensaje("Se esta enviando el correo...")
            cmdenviarmail.Enabled = False
            Dim CDC = sentFuncion.Descripcion_Tabla("CDC", "REMISIONDE", "CODREMISION = " & codRemision.ToString() & " -------", 1, Principal.EmpCodigo, True)
            Dim ND As New NotaRemisionDE(Principal.EmpCodigo, False)
            ND.DocumentoAprobado(CDC)
            cmdenviarmail.Enabled = True
        Else
            MENSAJE("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
        End If

    End Sub

    Private Sub CargarMotivoEmsion()
        cmb_motivoemision.DataBindings.Clear()
        cmb_motivoemision.DataSource = sentFuncion.MotivoEmision
        cmb_motivoemision.DisplayMember = "Nombre"
        cmb_motivoemision.ValueMember = "Codigo"
    End Sub

    Private Sub cmb_motivoemision_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmb_motivoemision.KeyPress
        Dim a As Short = Asc(e.KeyChar)
        If a = 13 Then
            BtnAceptar.Focus()
        End If

        If a = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Label1_TextChanged(sender As Object, e As EventArgs) Handles Label1.TextChanged

    End Sub
    Private Sub EnviarRemisionElectronica(codremision As Long)

        Dim ventas As Integer = venta
        Dim transferencia As Integer = transf

        Dim electr As Short = sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, Principal.EmpCodigo, True)

        If electr = 1 Then


            Dim remision_de As New NotaRemisionDE(Principal.EmpCodigo, False)
            Mensaje("Se esta iniciando el envio a la SET de este DE")


            Dim ruccompleto As String = TextBox29.Text.Trim
            Dim ruc As String = ruccompleto.Substring(0, 3)


            Dim tabla As DataTable
            tabla = FnFE.FuncionFE.makeDataTable({"CODREMISION"})
            tabla.Rows.Add(codremision)

            log_remision.Register("+ - Enviando a la SET", LogFE.LogType.Informativo)

            Dim tarea As New Task(Sub() remision_de.ProcesarDocumentoElectronicoAsincrono(tabla, ruc, TextBox35.Tag, Ws.TipoProcesado.REMISION, True))
            tarea.RunSynchronously()


        End If

    End Sub

    Private Sub TxtResponsablecosto_Validated(sender As Object, e As EventArgs) Handles TxtResponsablecosto.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TxtResponsablecosto, LblResponsablecosto, "CODRESPONSABLECOSTO", "RESPONSABLECOSTO", "DESRESPONSABLECOSTO", "NUMRESPONSABLECOSTO", Principal.EmpCodigo))
    End Sub

    Private Sub TxtResponsablecosto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtResponsablecosto.KeyPress
        Dim a As Short = Asc(e.KeyChar)
        If a = 13 Then
            TxtResponsableremision.Focus()
        End If

        If a = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RESPONSABLECOSTO", "DESRESPONSABLECOSTO", "CODRESPONSABLECOSTO", "NUMRESPONSABLECOSTO", "Buscar Reponsable Costo", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas = 0 Then
            Else
                TxtResponsablecosto.Tag = MdBuscador.Campo_clave_tablas
                TxtResponsablecosto.Text = MdBuscador.Campo_numero_tablas
            End If

            a = 0
        End If

        If a = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtResponsableremision_Validated(sender As Object, e As EventArgs) Handles TxtResponsableremision.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TxtResponsableremision, LblResponsableremision, "CODRESPONSABLEREMISION", "RESPONSABLEREMISION", "DESRESPONSABLEREMISION", "NUMRESPONSABLEREMISION", Principal.EmpCodigo))
    End Sub

    Private Sub TxtResponsableremision_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtResponsableremision.KeyPress
        Dim a As Short = Asc(e.KeyChar)
        If a = 13 Then
            TxtCondicionnegociacion.Focus()
        End If

        If a = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RESPONSABLEREMISION", "DESRESPONSABLEREMISION", "CODRESPONSABLEREMISION", "NUMRESPONSABLEREMISION", "Buscar Responsable de Remisión", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas = 0 Then
            Else
                TxtResponsableremision.Tag = MdBuscador.Campo_clave_tablas
                TxtResponsableremision.Text = MdBuscador.Campo_numero_tablas
            End If

            a = 0
        End If

        If a = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCondicionnegociacion_Validated(sender As Object, e As EventArgs) Handles TxtCondicionnegociacion.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TxtCondicionnegociacion, LblCondicionnegociacion, "CODCONDICIONNEGOCIACION", "CONDICIONNEGOCIACION", "DESCONDICIONNEGOCIACION", "NUMCONDICIONNEGOCIACION", Principal.EmpCodigo))
    End Sub

    Private Sub TxtCondicionnegociacion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCondicionnegociacion.KeyPress
        Dim a As Short = Asc(e.KeyChar)
        If a = 13 Then
            cmb_motivoemision.Focus()
        End If

        If a = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("CONDICIONNEGOCIACION", "DESCONDICIONNEGOCIACION", "CODCONDICIONNEGOCIACION", "NUMCONDICIONNEGOCIACION", "Buscar Condición de Negociación", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas = 0 Then
            Else
                TxtCondicionnegociacion.Tag = MdBuscador.Campo_clave_tablas
                TxtCondicionnegociacion.Text = MdBuscador.Campo_numero_tablas
            End If

            a = 0
        End If

        If a = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim ventanaMensaje As New frmMensaje
            ventanaMensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            ventanaMensaje.ShowDialog()
            Dim cantidad As Integer
            If ventanaMensaje.DialogResult = 6 Then
                Dim dtsDetalle As New DataSet
                Dim rowActual As Integer = Linea - 1
                cantidad = detEntrega.Rows(rowActual).Item("CantidadAEntregar")
                Linea = 0
                Try
                    detEntrega.Rows(rowActual).Delete()

                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                For i = 0 To detEntrega.Rows.Count - 1
                    detEntrega.Rows(i)("Lin") = i + 1
                Next

                EstadoDetalle = 0
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            DETALLESUM()
            limpiarDetalle()
            ventanaMensaje.Dispose()
        End If

        If detEntrega.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.Tables("detEntrega") ' Llenamos el DataGrid 

            Dim IndiceDetalle = New DataGridCell(detEntrega.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = IndiceDetalle
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

            TextBox9.Focus()
        End If

    End Sub

    Sub buscar()
        If Not Me.Tag = 3 Then
            MdBuscador.Buscar_Tabla("PRODUCTOS P LEFT JOIN COLOR C ON P.NUMCOLOR = C.NUMCOLOR LEFT JOIN TALLE T ON P.NUMTALLE = T.NUMTALLE", "RTRIM(P.DESPRODUCTO)+' |COLOR = '+RTRIM(C.DESCOLOR)+' |TALLE = '+RTRIM(T.DESTALLE)", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODLINEA = 5 AND P.CODEMPRESA = ", "", "", "P.CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
        Else
            MdBuscador.Buscar_Tabla("PRODUCTOS P LEFT JOIN COLOR C ON P.NUMCOLOR = C.NUMCOLOR LEFT JOIN TALLE T ON P.NUMTALLE = T.NUMTALLE", "RTRIM(P.DESPRODUCTO)+' |COLOR = '+RTRIM(C.DESCOLOR)+' |TALLE = '+RTRIM(T.DESTALLE)", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "P.CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
        End If
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox9.Tag = MdBuscador.Campo_clave_tablas
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

    Private Sub ConsultaTalvotiaNDB()

        If detEntrega.Rows.Count > 0 Then
            If MsgBox("Desea Eliminar el detalle Anterior de la Nota Debito", vbYesNo, "Detalle Existente") = 6 Then
                detEntrega.Rows.Clear()
                dgDetalle.Enabled = False
                codNotaDebito = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "CODCLIENTE = " & TextBox2.Tag & " AND NUMVENTA", txt_Obvatro.Text.Trim, Principal.EmpCodigo & " AND FECHAVENTA = '" & Fecha1.FechaCadena & "'", Principal.ConexionEspecial)

                cargarDetalleRem(codNotaDebito)
            Else
                Mensaje("Operacion Cancelada")
                txt_Obvatro.Text = ""
                txt_Obvatro.Tag = 0
                Fecha1.Text = ""
                cmdGrabar.Focus()
            End If
        Else
            If TextBox2.Text.Trim <> "" Then
                codNotaDebito = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "CODCLIENTE = " & TextBox2.Tag & " AND NUMVENTA", txt_Obvatro.Text.Trim, Principal.EmpCodigo & " AND FECHAVENTA = '" & Fecha1.FechaCadena & "'", Principal.ConexionEspecial)

                If Not codNotaDebito = 0 Then
                    If MsgBox("Desea Cargar Todo El Detalle para esta Remision?" & vbNewLine & "Una vez cargado el detalle ya no podra eliminar y o modificar la line", vbYesNo, "Cargar Detalle Remision Muestrario") = 6 Then
                        dgDetalle.Enabled = False
                        cargarDetalleRem(codNotaDebito)
                        cmdGrabar.Focus()
                    End If
                Else
                    Mensaje("Verifique la Nota de Debito")
                End If
            Else
                Mensaje("Para la consulta favor cargar el Cliente Destino")
                TextBox2.Focus()
            End If
        End If
    End Sub

    Private Sub cargarDetalleRem(codigo As Long)
        Dim dtbDetalleFactura As DataTable
        Dim Linea As Integer
        Dim CantidadArt, CantidadAcumulada As Decimal
        dtbDetalleFactura = Me.sentEntregaMercaderia.cargarDetalleVentaRem(codNotaDebito, Principal.ConexionEspecial)
        Try
            For Linea = 0 To dtbDetalleFactura.Rows.Count - 1
                TextBox9.Text = dtbDetalleFactura.Rows(Linea).Item("CODIGOBARRA")
                TextBox9.Tag = Me.sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1", True)
                TextBox10.Text = dtbDetalleFactura.Rows(Linea).Item("DESPRODUCTO")
                CantidadArt = Math.Round(CDec(dtbDetalleFactura.Rows(Linea).Item("CANTIDAD")), 0)
                TxtMoneda13.TextoSQL(CantidadArt)
                CantidadAcumulada += CantidadArt ' Acumular la cantidad de artículos
                agregarDetalle() ' Llamada a la función para agregar el detalle
                txt_totalRem.Text = Math.Round(CantidadAcumulada, 0)
            Next
        Catch ex As Exception
            Mensaje("Error al cargar el detalle de la venta: " & ex.Message)
        Finally
        End Try
    End Sub

    Private Sub txt_Obvatro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Obvatro.KeyPress
        Dim a As Short = Asc(e.KeyChar)

        If a = 13 Then
            If txt_Obvatro.Text.Trim <> "" Then
                Fecha1.Focus()
            Else
                Mensaje("Cargue el Numero del Comprobante del Debito a Generar una Remision")
                txt_Obvatro.Focus()
            End If
        End If
    End Sub

    Private Sub Fecha1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim a As Short = Asc(e.KeyChar)

        If a = 13 Then
            If Fecha1.Text <> "" Then
                btn_consultarNDObvatro.Focus()
            Else
                Mensaje("Cargue una Fecha Validad")
                Fecha1.Focus()
            End If
        End If
    End Sub

    Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated

        If Not Fecha2.FechaCadena = "" Then
            If Me.Tag = 3 AndAlso CDate(Fecha2.FechaCadena) < CDate(Me.TextBox30.Text) Then
                Mensaje("La fecha termino no puede ser menro a la fecha inicio")
                Fecha2.Focus()
            End If
            If Me.Tag = 3 AndAlso Not CDate(Fecha2.FechaCadena).Month = CDate(Me.TextBox30.Text).Month Then
                Mensaje("La fecha termino no puede ser distinto al mes")
                Fecha2.Focus()
            End If
        Else
            Mensaje("Debe cargar una fecha")
            Fecha2.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown

    End Sub

    Private Sub Fecha2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim a As Short = Asc(e.KeyChar)

        If a = 13 Then
            TextBox32.Focus()
        End If

        If a = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
