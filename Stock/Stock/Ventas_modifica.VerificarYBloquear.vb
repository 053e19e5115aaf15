Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region "Declaracion de Objetos y Variables del Formulario"

#End Region

    Private Sub VerificarSubDetalles()
        Dim dr As SqlClient.SqlDataReader

        CantidadAux = 0
        For i As Long = 0 To detVentas.Rows.Count - 1
            If detVentas.Rows(i).Item("CodLinea") = TARJETAS Then

                dr = sentVentas.ObtenerSubDetalles(Me.TextBox40.Tag, 0, detVentas.Rows(i).Item("CodProducto"))

                If dr.HasRows = True Then
                    Do While dr.Read = True
                        EstadoDetalle3 = 0
                        Me.TextBox9.Tag = dr.Item("CODPRODUCTO")
                        Me.TextBox35.Tag = Me.TextBox17.Tag
                        Me.TextBox5.Text = dr.Item("RANGO1")
                        Me.TextBox20.Text = dr.Item("RANGO2")
                        Me.TxtMoneda3.Text = dr.Item("CANTIDAD")
                        Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
                        CantidadAux = CantidadAux + Me.TxtMoneda3.Text
                        cmdAceptarTarjeta_Click(Nothing, Nothing)
                        Me.TextBox9.Tag = 0
                        Me.TextBox9.Text = ""
                        Me.TextBox35.Tag = 0
                        Me.TextBox35.Text = ""
                    Loop
                    dr.Close()
                    CantidadAux = 0
                Else
                    dr.Close()
                End If

            ElseIf detVentas.Rows(i).Item("CodLinea") = SIMCARD Then
                dr = sentVentas.ObtenerSubDetalles(Me.TextBox40.Tag, 1, detVentas.Rows(i).Item("CodProducto"))

                If dr.HasRows = True Then
                    CantidadAux = detVentas.Rows(i).Item("Cantidad")

                    Do While dr.Read = True
                        EstadoDetalle7 = 0
                        Me.TextBox9.Tag = dr.Item("CODPRODUCTO")
                        Me.TextBox19.Text = dr.Item("NUMSIMCARD")
                        Me.TextBox37.Text = ""
                        Me.TextBox10.Text = ""
                        Me.TextBox19.Tag = dr.Item("CODSIMCARD")
                        CargarSimCard()
                        Me.TextBox9.Tag = 0
                        Me.TextBox19.Text = ""
                        Me.TextBox19.Tag = 0
                    Loop
                    dr.Close()
                Else
                    dr.Close()
                End If

            ElseIf detVentas.Rows(i).Item("CodLinea") = ESN Then

                dr = sentVentas.ObtenerSubDetalles(Me.TextBox40.Tag, 2, detVentas.Rows(i).Item("CodProducto"))

                If dr.HasRows = True Then
                    CantidadAux = detVentas.Rows(i).Item("Cantidad")

                    Do While dr.Read = True
                        EstadoDetalle6 = 0
                        Me.TextBox9.Tag = dr.Item("CODPRODUCTO")
                        Me.TextBox21.Text = dr.Item("ESN")
                        Me.TextBox21.Tag = dr.Item("CODEQUIPO")
                        Me.TextBox10.Text = ""
                        CargarDsn()
                        Me.TextBox9.Tag = 0
                        Me.TextBox21.Text = ""
                        Me.TextBox21.Tag = 0
                    Loop
                    dr.Close()
                Else
                    dr.Close()
                End If
            End If
        Next
        CapturarRangos()
    End Sub

    Private Sub BloquearControles()
        Me.TextBox9.ReadOnly = True
        Me.TextBox10.ReadOnly = True
        Me.TextBox35.ReadOnly = True
        Me.TextBox36.ReadOnly = True
        Me.TxtMoneda3.ReadOnly = True

    End Sub

    Private Sub DesBloquearControles()

        Me.TextBox9.ReadOnly = False
        Me.TextBox10.ReadOnly = False
        Me.TextBox35.ReadOnly = False
        Me.TextBox36.ReadOnly = False
        Me.TxtMoneda3.ReadOnly = False

    End Sub

    Private Sub Mensajes(ByVal mensaje_desplegar As String)

        If Not mensaje_desplegar = "0" Then WinPopup1.WinPopupTitulo = "ElriVo"

        If Not mensaje_desplegar = "0" Then WinPopup1.WinPopupMensaje = mensaje_desplegar
        If Not mensaje_desplegar = "0" Then WinPopup1.WinPopupAutoHide = True
        If Not mensaje_desplegar = "0" Then WinPopup1.WinPopupGosthSpeed = 25
        If Not mensaje_desplegar = "0" Then WinPopup1.WinPopupAutoShow = True
        If Not mensaje_desplegar = "0" Then WinPopup1.WinPopupGosth = True

    End Sub

    Private Sub cmdAceptarGrabacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarGrabacion.Click

        Me.Panel12.Visible = False
        Me.Label86.Text = ""

        cmdModificar.Focus()

    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click

        Modificar()

    End Sub

    Private Sub CmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImprimir.Click
        If Me.Tag <> 1 Then ImprimirComprobante()
    End Sub

    Private Sub Label61_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label61.Click
    End Sub

    Private Sub TextBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Click

    End Sub

    Private Sub TextBox42_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox42.Validated

        If Me.cmdGrabar.Enabled Then
            If Not TextBox42.Text = "" Then
                If Not IsNumeric(TextBox42.Text.Trim) Then
                    Mensajes("Número de Comprobante debe ser numerico!!!") : Me.TextBox42.Text = "" : TextBox42.Focus()
                ElseIf funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox42.Text.Trim, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " ") > 0 Then
                    Mensajes("Número de Comprobante ya Existe.!!!")
                    TextBox42.Focus()
                End If
            End If
        End If

    End Sub
End Class
End Namespace
