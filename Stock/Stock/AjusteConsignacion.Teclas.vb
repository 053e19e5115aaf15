Imports System.Data.SqlClient
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class AjusteConsignacion
    Inherits System.Windows.Forms.Form

#Region " DECLARACIONES "
#Region " PROCEDIMIENTOS MENSAJE "
#End Region

#Region " PROCEDIMIENTOS IMPRESION DOCUMENTO "
#End Region

#Region " PROCEDIMIENTOS GRILLA "
#End Region

#Region " LIMPIAR CAMPOS "

#End Region

#Region " De Solo Lecturas "


#End Region
#End Region


#Region " PROCEDIMIENTOS EVENTO "

#Region " DETALLE "

#Region " KeyPress "

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)

        If letra = 42 Then
            If cmdGrabar.Enabled Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", _
                   "PRODUCTOACTIVO = 1  /*AND CODPROVEEDOR = " & TextBox5.Tag & "*/ AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

                If Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    TextBox10.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If

        If letra = 13 Then
            TxtMoneda3.Focus()
        End If

        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)

        If letra = 13 Then
            TxtMoneda3.Focus()
        End If

        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)

        If letra = 13 Then
            TxtMoneda19.Focus()
        End If

        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)

        If letra = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim letra As Short
        letra = Asc(e.KeyChar)

        If letra = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If letra = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox5.Focus()
            Case Keys.Down : TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TxtMoneda19.Focus()
        End Select
    End Sub

    Private Sub txtmoneda19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda3.Focus()
            Case Keys.Down : TextBox9.Focus()
        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda19.Focus()
            Case Keys.Down : TextBox9.Focus()
        End Select
    End Sub

#End Region

#Region " CABECERA "

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtNumSucursal.Focus()
            Case Keys.Down : Textbox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Textbox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Textbox4.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha1.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus() : e.Handled = True
            Case Keys.Down : TextBox5.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox5.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub

#End Region

#Region "         VALIDATED          "
#Region " DETALLE "

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If TextBox9.Text <> "" Then
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", _
                    TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox9.Tag) <> 0 Then
                Dim j As Integer
                Dim cantidad As Integer

                cantidad = detAjustes.Rows.Count

                For j = 1 To cantidad
                    If EstadoDetalle = 2 And j <> Linea Then
                        If detAjustes.Rows(j - 1)("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detAjustes.Rows(j - 1)("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Next j

                dtDatos = sentAjustes.ProductoDatos(TextBox9.Tag)
                TextBox10.Text = dtDatos.Rows(0)("DESPRODUCTO")
                TextBox10.Tag = dtDatos.Rows(0)("CODMONEDA")

                DecimalCotizacionProducto()

                CotizacionMonedaProducto()


                TxtMoneda18.Text = CDec(dtDatos.Rows(0)("ULTIMOCOSTO"))
                TxtMoneda19.Text = CDec(dtDatos.Rows(0)("COSTOPP"))

                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)


                If TextBox10.Tag <> TextBox6.Tag Then

                    costo = TxtMoneda18.Text
                    cotiproducto = TxtMoneda15.Text
                    cotizacion = TxtMoneda1.Text

                    TxtMoneda4.TextoSQL(CStr(costo * cotiproducto / cotizacion))

                    costo = TxtMoneda19.Text

                    TxtMoneda19.TextoSQL(CStr(costo * cotiproducto / cotizacion))

                    TxtMoneda18.Text = CDec(TxtMoneda4.Text)

                    TxtMoneda18.TextoSQL(TxtMoneda4.Text)
                Else
                    TxtMoneda4.Text = CDec(TxtMoneda18.Text)
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                End If
            Else
                Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
            cmdGrabar.Focus()
        End If


    End Sub

#End Region
#Region "         Cabecera          "

    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub

    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txtNumSucursal, lblDescripSucursal, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If txtNumSucursal.Text <> "" Then
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(txtNumSucursal.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then
                codSucursalPertenece = txtNumSucursal.Tag
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And cmdGrabar.Text <> "&Grabar Mod." Then

            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Dim fueraDeRango As Boolean = False

                Try
                    'VERIFICO EL TIPO DE COMPROBANTE QUE SE VA A USAR, SI NO TIENE ASIGNADO
                    'UNA IMPRESORA LO INDICA EN UN MENSAJE


                    'Busco el nombre de la impresora asignada 
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    'Si la maquina tiene fijada una impresora para este comprobante, entonces muestro el último número de comprobante
                    'que tiene fijado , ese será el próximo número de comprobante a imprimir
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        Textbox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        Textbox4.Text = ""
                    End If

                    If Textbox4.Text <> "" Then
                        Textbox4.Text = Val(Textbox4.Text) + 1
                        'cargo el último número en el rango primario asignado a la maquina
                        If Val(Textbox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Mensaje("Ha llegado al límite de su rango.", Nothing)
                            fueraDeRango = True
                            Textbox4.Text = ""
                            Exit Sub
                        End If
                    End If
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Textbox4.Text = ""
                Finally
                    If fueraDeRango Then
                    ElseIf Textbox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            Dim ppedoc As New PrintDocument()
                            ppedoc.PrinterSettings.PrinterName = nomImpresora
                            If Not ppedoc.PrinterSettings.IsValid Then
                                Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            ppedoc.Dispose()
                        End If
                    End If
                End Try
            End If
        Else
            nomImpresora = ""
            Textbox4.Text = ""
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox4.Validated
        If cmdGrabar.Enabled Then
            If funcion.Validar_Tabla("CODAJUSTE", "AJUSTE", "CODCOMPROBANTE = " & TextBox3.Tag & " " &
                                     "and CODSUCURSAL = " & codSucursalPertenece & " AND NUMAJUSTE", Textbox4.Text, EmpCodigo) > 0 Then
                Mensaje("Número de comprobante ya existe." & vbNewLine &
                         "Al grabar se asignará otro nro.", WinPopup1)
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODCONCEPTO", "CONCEPTO", "DESCONCEPTO", "NUMCONCEPTO", EmpCodigo), WinPopup1)
    End Sub

#End Region
#Region "        DETALLE       "
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        If TxtMoneda3.Text = "" Or TxtMoneda19.Text = "" Then Exit Sub

        Dim cantidad As Decimal
        Dim costo As Decimal
        Dim existencia As Decimal
        cantidad = CDec(TxtMoneda3.Text)
        'valida el stock si es para entrada de mercaderia
        If cmdGrabar.Enabled = True Then

            If RadioButton1.Checked = False Then

                existencia = sentAjustes.ProductoSucursal(TextBox9.Tag, txtNumSucursal.Tag)

                If existencia = 0 And STOCKNEGATIVO = 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                End If

                If cantidad > existencia And STOCKNEGATIVO = 0 Then
                    Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                    TxtMoneda3.TextoSQL(existencia)
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
            End If
        End If
        costo = TxtMoneda19.Text

        TxtMoneda6.TextoSQL(CStr(Math.Round((cantidad * costo), Candecimales)))

    End Sub

    Private Sub TxtMoneda19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda19.Validated

        If TxtMoneda3.Text = "" Or TxtMoneda19.Text = "" Then Exit Sub

        Dim cantidad As Decimal
        Dim costo As Decimal
        Dim existencia As Decimal
        cantidad = CDec(TxtMoneda3.Text)
        'valida el stock si es para entrada de mercaderia
        If cmdGrabar.Enabled = True Then

            If RadioButton1.Checked = False Then

                existencia = sentAjustes.ProductoSucursal(TextBox9.Tag, txtNumSucursal.Tag)

                If existencia = 0 And STOCKNEGATIVO = 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                End If

                If cantidad > existencia And STOCKNEGATIVO = 0 Then
                    Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                    TxtMoneda3.TextoSQL(existencia)
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
            End If
        End If
        costo = TxtMoneda19.Text

        TxtMoneda6.TextoSQL(CStr(Math.Round((cantidad * costo), Candecimales)))

    End Sub

#End Region

#Region " Cargar Detalle "

    Public Sub CargarDetalle()

        Dim i As Integer
        detAjustes.Rows.Clear()

        Dim dtDato As DataTable = sentAjustes.DsRecorrerDetalle(Val(TextBox1.Text))

        limpiarDetalle()


        Try
            For i = 0 To dtDato.Rows.Count - 1

                TextBox9.Tag = dtDato.Rows(i)("CODPRODUCTO")
                TextBox9.Text = dtDato.Rows(i)("CODIGOBARRA")
                TextBox10.Text = dtDato.Rows(i)("DESPRODUCTO")
                TextBox10.Tag = dtDato.Rows(i)("CODMONEDA")


                DecimalCotizacionProducto()

                CotizacionMonedaProducto()


                TxtMoneda3.Text = CDec(dtDato.Rows(i)("CANTIDADAJUSTE"))
                TxtMoneda4.Text = CDec(dtDato.Rows(i)("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(dtDato.Rows(i)("COSTOULTIMO"))
                TxtMoneda19.Text = CDec(dtDato.Rows(i)("COSTOPROMEDIO"))
                TxtMoneda6.Text = Math.Round((CDec(dtDato.Rows(i)("CANTIDADAJUSTE")) * _
                CDec(dtDato.Rows(i)("COSTOPROMEDIO"))), Candecimales)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)

                MakeDataSet()

                limpiarDetalle()


            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detAjustes
            If detAjustes.Rows.Count <> 0 Then
                Dim Linea As Integer
                Linea = detAjustes.Rows.Count - 1
                Dim NewCurrentCell As DataGridCell = New DataGridCell(Linea, 0)
                dgDetalle.CurrentCell = NewCurrentCell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()

    End Sub

#End Region

#End Region

#End Region

#Region " ESCRITORIO O PC "

#End Region


End Class
End Namespace
