Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        If Not TextBox6.Text = "" Then
            Dim dato1 As Long = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text.Replace("'", "''"), EmpCodigo & " AND PRODUCTOACTIVO = 1")
            CodSucursalDestino = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox8.Text), EmpCodigo)
            If Not dato1 = 0 Then
                Dim i As Integer
                Dim CostoProducto, TotalProducto As Decimal
                If (EstadoDetalle = 0) Then
                    Dim Cot As Decimal = CDec(1)

                    TxtMoneda3.Text = Cot
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)

                End If
                For i = 1 To detTransferencias.Rows.Count
                    If detTransferencias.Rows(i - 1).Item("Codigo") = TextBox6.Text And EstadoDetalle = 0 Then
                        Mensajes("Este producto ya fue ingresado")
                        TextBox6.Text = ""
                        TextBox7.Text = ""
                        TxtMoneda3.Text = ""
                        TxtMoneda4.Text = ""
                        TxtMoneda5.Text = ""
                        TextBox6.Focus()
                        Exit Sub
                    End If
                Next
                TextBox6.Tag = dato1
                If dtDatos.Rows.Count > 0 Then
                    dtDatos.Rows.Clear()
                End If
                dtDatos = SentTransferencias.Productos_Datos(dato1, EmpCodigo, TextBox1.Text)
                TextBox7.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                TextBox7.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                DecimalCotizacionProducto()
                TxtMoneda18.Text = dtDatos.Rows(0).Item("ULTIMOCOSTO")
                TxtMoneda8.Text = dtDatos.Rows(0).Item("COSTOPP")
                CodigoLinea.Text = dtDatos.Rows(0).Item("CODLINEA")

                CotizacionMonedaProducto()
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                Dim Cantidad, Ultcosto, CostoPromedio As Decimal
                Dim CantidadActual As String
                Cantidad = CDec(TxtMoneda3.Text)
                Ultcosto = CDec(TxtMoneda18.Text)
                CostoPromedio = CDec(TxtMoneda8.Text)
                cantidadmaxima = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDADMAXIMA,0", "SUCURSALLIMITEPROD WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox2.Tag & " AND CODEMPRESA = " & EmpCodigo & " ---", "", "", EmpCodigo)
                CantidadActual = ""
                CantidadActual = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDAD,0", "PRODUCTOSUCURSAL", "CODPRODUCTO = " & TextBox6.Tag & " " & _
                                "AND CODSUCURSAL = " & TextBox2.Tag & " ---", "", EmpCodigo)
                TxtMoneda9.Text = CDec(cantidadmaxima) - CDec(CantidadActual)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                If TextBox7.Tag <> TextBox5.Tag Then
                    Dim Cotdetalle, Cottotal As Decimal
                    Cotdetalle = CDec(TxtMoneda15.Text)
                    Cottotal = CDec(TxtMoneda1.Text)
                    Ultcosto = (Ultcosto * Cotdetalle) / Cottotal
                    CostoPromedio = (CostoPromedio * Cotdetalle) / Cottotal
                End If
                TxtMoneda4.TextoSQL(Ultcosto)
                TxtMoneda8.TextoSQL(CostoPromedio)
            Else
                limpiarDetalle()
                Mensajes("El codigo de producto no existe")
                TextBox6.Focus()
            End If
        Else
            limpiarDetalle()
            cmdGrabar.Focus()
        End If
    End Sub


    Private Sub txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled Then
            If TxtMoneda3.Text.Length = 0 Then
                TxtMoneda3.Text = 0
            End If
            If TxtMoneda4.Text.Length = 0 Then
                TxtMoneda4.Text = 0
            End If
            Dim Cantidad As Decimal = CDec(TxtMoneda3.Text)
            Dim Precio As Decimal = CDec(TxtMoneda4.Text)
            TxtMoneda5.TextoSQL(Cantidad * Precio)
        End If
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda3.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub _KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        Dim CantidadOriginal, CantidadIngresada, Precio As Decimal
        CantidadOriginal = 0
        If cmdGrabar.Enabled Then
            If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
            Try
                Dim CantidadTotal, CantidadLocal As Decimal
                Dim CantidadDtsn As Decimal
                'Modificar
                Dim dato1 As Long = funcion.Validar_Tabla("CODPRODUCTO", "TRANSFERENCIASDETALLE", _
                                                          "CODPRODUCTO = " & Val(TextBox6.Tag) & " AND CODTRANSFERENCIA", _
                                                          Val(TextBox8.Text) & "'---", EmpCodigo)
                'Fin Modificar
                If dato1 > 0 Then
                    CantidadOriginal = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDADTRANFERENCIA,0", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & TextBox6.Tag & " " & _
                                                             "AND CODTRANSFERENCIA = " & Val(TextBox8.Text) & " ---", "", EmpCodigo)
                Else
                    CantidadOriginal = 0
                End If
                If CantidadOriginal > CDec(TxtMoneda3.Text) Then
                    If funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = CodLineaTarjeta Then
                        Dim cantidadTmoneda As Decimal = 0
                        cantidadTmoneda = SentTransferencias.CargarSubdetalleOtro(Val(TextBox8.Text), 0)
                        If (CantidadOriginal - CDec(TxtMoneda3.Text)) > cantidadTmoneda Then
                            Mensajes("Para Cambiar la Cantidad debe tener disponible la diferencia entre Cantidad Actual - Cantidad Correcta")
                            TxtMoneda3.Text = CantidadOriginal
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                            TxtMoneda3.Focus()
                            Exit Sub
                        End If
                        If Val(TextBox2.Tag) <> CodSucursalDestino Then
                            Mensajes("No se puede indicar una cantidad menor a la actual cuando hay cambio de Sucursal destino")
                            TxtMoneda3.Text = CantidadOriginal
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                            TxtMoneda3.Focus()
                            Exit Sub
                        End If
                    ElseIf funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = CodLineaDsn Then
                        Dim cantidadTmoneda As Decimal = 0
                        cantidadTmoneda = SentTransferencias.CargarSubdetalleOtro(Val(TextBox8.Text), 1)
                        If (CantidadOriginal - CDec(TxtMoneda3.Text)) > cantidadTmoneda Then
                            Mensajes("Para Cambiar la Cantidad debe tener disponible la diferencia entre Cantidad Actual - Cantidad Correcta")
                            TxtMoneda3.Text = CantidadOriginal
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                            TxtMoneda3.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                dr = SentTransferencias.Producto_Sucursal(Val(TextBox6.Tag), TextBox1.Tag)
                CantidadIngresada = CDec(TxtMoneda3.Text)
                If Not dr.HasRows Then
                    Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
                While (dr.Read())
                    CantidadTotal = dr.Item("cantidad")

                    If CantidadTotal = 0 And CantidadOriginal = 0 Then
                        Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                        TxtMoneda3.Text = ""
                        TxtMoneda3.Focus()
                        Exit Sub
                    End If
                    If CantidadIngresada > (CantidadTotal + CantidadOriginal) Then
                        Mensajes("Este producto no tiene suficiente existencia en esta Sucursal, solamente posee " & Round(CantidadTotal, 0) & " und.")
                        TxtMoneda3.Text = ""
                        TxtMoneda3.Focus()
                        Exit Sub
                    End If
                End While
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                dr.Close()
            End Try
            If TxtMoneda3.Text.Length = 0 Then
                TxtMoneda3.Text = 0
            End If
            If TxtMoneda4.Text.Length = 0 Then
                TxtMoneda4.Text = 0
            End If
            Dim Cantidad As Decimal = CDec(TxtMoneda3.Text)
            Precio = CDec(TxtMoneda4.Text)
            TxtMoneda5.TextoSQL(Cantidad * Precio)
        End If
    End Sub

    Private Sub ImprimirComprobante()
        Dim Advertencia As MsgBoxResult
        Advertencia = MsgBox("Desea imprimir este Comprobante", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Transferencia")

        If Advertencia = MsgBoxResult.Yes Then
            While nomImpresora = ""
                Mensajes("No ha seleccionado una impresora")
                Dim Advertencia1 As MsgBoxResult
                Advertencia1 = MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Comprobante")

                If Advertencia1 = MsgBoxResult.Ok Then
                    If UsuNivel = 2 Then
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", _
                                                                 IpMaquina, EmpCodigo)
                    Else
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", _
                                                                 IpMaquina, EmpCodigo)
                    End If
                    Dim docToPrint As New PrintDocument()
                    docToPrint.PrinterSettings.PrinterName = nomImpresora
                    If docToPrint.PrinterSettings.IsValid = False Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    docToPrint.Dispose()
                Else
                    Exit While
                End If
            End While

            If nomImpresora = "" Then
                Mensajes("Comprobante no impreso")
            Else
                Mensajes("Imprimiendo Comprobante")
                PrintReport(nomImpresora)
            End If

        Else
            Mensajes("Comprobante no impreso")
            Exit Sub
        End If

    End Sub
    Private Sub PrintReport(ByVal printerName As String)
        If Text = "Transferencia con Impresión de Comprobante" Then
            reporte = New Reportes.imptransferencia
            Dim marca As New PageMargins
            marca = CType(reporte.PrintOptions.PageMargins, PageMargins)
            marca.bottomMargin = 350
            marca.leftMargin = 350
            marca.rightMargin = 350
            marca.topMargin = 350
            reporte.PrintOptions.ApplyPageMargins(marca)

            reporte.SetDataSource(Impcomprobante())
            reporte.PrintOptions.PrinterName = printerName
            reporte.PrintToPrinter(1, False, 0, 0)
        ElseIf Text = "Transferencia con Impresión de Nota de Remisión" Then
            reporte = New Reportes.impNotaRemisión
            Dim marca As New PageMargins
            marca = CType(reporte.PrintOptions.PageMargins, PageMargins)
            marca.bottomMargin = 350
            marca.leftMargin = 350
            marca.rightMargin = 350
            marca.topMargin = 350
            reporte.PrintOptions.ApplyPageMargins(marca)

            reporte.SetDataSource(Impcomprobante1())
            reporte.PrintOptions.PrinterName = printerName
            reporte.PrintToPrinter(1, False, 0, 0)
        End If
    End Sub
    Public Function Impcomprobante() As DataSet
        Ver = New VerInformes
        Return informe.ImpTransferencia(Val(TextBox8.Text), TARJETAS, ESN, SIMCARD, CARGAEXPRES, "")
    End Function

End Class
End Namespace
