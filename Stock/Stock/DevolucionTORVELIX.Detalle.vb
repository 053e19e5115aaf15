Imports BD.Datos
Imports Reportes.Funciones
Imports System.Data.SqlTypes

Namespace Stock
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
#End Region

    Private Sub CargarLinea()
        Me.TextBox9.Tag = detDevolucion.Rows(Linea - 1)("CodProducto")
        Me.TextBox9.Text = detDevolucion.Rows(Linea - 1)("Codigo")
        Me.CodigoLinea.Text = detDevolucion.Rows(Linea - 1)("CodLinea")
        Me.TextBox10.Text = detDevolucion.Rows(Linea - 1)("Descripcion")
        Dim a As Decimal = detDevolucion.Rows(Linea - 1)("Cantidad")
        Me.TxtMoneda3.Text = a
        Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
        Dim b As Decimal = detDevolucion.Rows(Linea - 1)("Precioventabruto")
        Me.TxtMoneda4.Text = b
        Me.TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
        Me.TxtMoneda5.Text = detDevolucion.Rows(Linea - 1)("Exenta")
        Me.TxtMoneda6.Text = detDevolucion.Rows(Linea - 1)("Gravada")
        MakeTotales()
        Me.TextBox9.Focus()
        Me.EstadoDetalle = 2
    End Sub

    Sub agregarDetalle()

        If Me.TextBox9.Text = "" Then
            Mensajes("El codigo ingresado no existe")
            Me.TextBox9.Focus()
            Exit Sub
        Else
            If Me.TxtMoneda3.Text = "" Then Me.TxtMoneda3.Text = 0
            If Me.TxtMoneda4.Text = "" Then Me.TxtMoneda4.Text = 0
            If Me.TxtMoneda3.Text = 0 Then
                Mensajes("Ingrese la cantidad")
                Me.txtFocus.Text = "nolimpia"
                Me.TxtMoneda3.Focus()
                Exit Sub
            ElseIf Me.TxtMoneda4.Text = 0 Then
                Mensajes("Ingrese el Precio de venta")
                Me.txtFocus.Text = "nolimpia"
                Me.TxtMoneda4.Focus()
                Exit Sub
            Else
                MakeDataSet()
                MakeDataStyle()
                Me.dgDetalle.DataSource = detDevolucion
                If Me.detDevolucion.Rows.Count > 0 Then
                    Me.GroupBox2.Enabled = False
                    Me.TextBox7.ReadOnly = True
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                    Me.TextBox7.ReadOnly = False
                End If
                Me.CantidadAux = TxtMoneda3.Text
                LimpiarDetalle()
                Dim LineaActiva As Int32
                LineaActiva = detDevolucion.Rows.Count - 1
                Dim dgCelda As New DataGridCell(LineaActiva, 0)
                Me.dgDetalle.CurrentCell = dgCelda
                If Val(Me.CodigoLinea.Text.Trim) = Val(TARJETAS) And Me.TextBox9.Tag <> CARGAEXPRES Then
                    Mensajes("Estas Ingresando la Linea Tarjetas")
                    DeshabilitarPaneles()
                    Me.Panel1.Visible = True
                    Me.TextBox17.Text = ""
                    TextBox17.Enabled = True
                    Me.TextBox17.Focus()
                End If
                If Val(Me.CodigoLinea.Text.Trim) = Val(ESN) Then
                    Mensajes("Estas Ingresando la Linea Aparatos")
                    DeshabilitarPaneles()
                    Me.Panel8.Visible = True
                    Me.TextBox21.Text = ""
                    TextBox21.Enabled = True
                    Me.TextBox21.Focus()
                End If
                If Val(Me.CodigoLinea.Text.Trim) = Val(SIMCARD) Then
                    Mensajes("Estas Ingresando la Linea SIMCARD")
                    DeshabilitarPaneles()
                    Me.Panel9.Visible = True
                    Me.TextBox5.Text = ""
                    TextBox5.Enabled = True
                    Me.TextBox5.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.txtFocus.Text = "agregarNuevoDetalle()"
        Me.txtFocus.Focus()
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If Me.txtFocus.Text = "linea" Then
            Me.txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If Me.txtFocus.Text = "nolimpia" Then Exit Sub
            Me.TextBox9.Focus()
        End If

        If Me.txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            Me.TextBox9.Focus()
        End If

        If Me.txtFocus.Text.Equals("nolimpia") Then
            Me.TextBox9.Focus()
        End If
    End Sub

    Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)

        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width() + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width() - 1, a.Location.Y - 2, 3, a.Height() + 2)
        Linea4.SetBounds(a.Location.X + a.Width() - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width() - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width() - 16, 3)

    End Sub

    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()
        DesHabilitarShow()
        Me.HabilitarPaneles()
        Me.TextBox11.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Me.TextBox11.Tag = SucCodigo
        Me.Label30.Text = SucDescripcion
        Me.Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        Me.txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        Me.TextBox2.Focus()
    End Sub

    Private Sub Modificar()

        If PERIODO1 <> "0" And PERIODO2 <> "0" Then
            FechaPeriodo1 = PERIODO1
            FechaPeriodo2 = PERIODO2
            FECHA = Me.Fecha1.Text
            If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                Me.cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensajes("No se cuenta con el periodo de validez de comprobantes")
            Me.cmdCancelar.Enabled = True
            Exit Sub
        End If

        validez = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", _
                                                     " CODCOMPROBANTE = " & Me.TextBox3.Tag & _
                                                     " AND CODVENDEDOR", Me.TextBox13.Tag, EmpCodigo)
        If validez <> "0" Then
            FechaValidez = CDate(validez)
            HOY = Me.Fecha1.Text
            If FechaValidez < HOY Then
                Mensajes("El timbrado del comprobante ya vencio")
                Me.cmdCancelar.Enabled = True
                Exit Sub
            End If
        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de validez")
            Me.cmdCancelar.Enabled = True
            Exit Sub
        End If

        FEC_TEM1 = Me.Fecha1.Text
        If Val(funcion.Tabla_Parametros("SELECT MAX(CODCOBRANZA) FROM COBRANZAS WHERE CODCOMPROBANTE = @COMPROBANTE AND NUMCOMPROBANTE = @NUMERO", "@COMPROBANTE", Val(Me.TextBox3.Tag), "@NUMERO", Me.TextBox4.Text).Rows(0)(0).ToString) > 0 Then
            Mensajes("Esta Devolución no se puede modificar porque ya fue aplicada.")
        Else
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea modificar el Comprobante"
            msg.ShowDialog()
            If msg.DialogResult = DialogResult.Yes Then
                DeshabilitarBotones()
                Me.cmdGrabar.Text = "&GrabarMod."
            End If
            msg.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub

End Class
End Namespace
