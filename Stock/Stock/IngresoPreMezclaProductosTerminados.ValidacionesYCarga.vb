Imports vb = Microsoft.VisualBasic
Namespace Stock
Partial Public Class IngresoPreMezclaProductosTerminados
    Inherits System.Windows.Forms.Form

    Dim Linea As Integer
    Dim EstadoDetalle As Integer
    Dim cantidad, costo As Decimal
    Dim i, estado As Integer

    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents dgProduccion As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda


    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled And TextBox3.ReadOnly = False Then
            If cmdGrabar.Text <> "&Grabar Mod." Then
                If Not TextBox3.Tag = 0 Then

                    If funcion.Descripcion_Tabla("PRODUCCIONES", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), EmpCodigo) = "0" Then
                        Mensaje("Este comprobante no esta marcado para que se utilize en la producción, favor verificar!", WinPopup1)
                        TextBox3.Focus()
                        Exit Sub
                    End If

                    nomImpresora = ""
                    Dim huboError As Boolean = False
                    Try
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA",
                                                                "DETPC",
                                                                "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP",
                                                                IpMaquina,
                                                                EmpCodigo)
                        If funcion.Validar_Tabla_cod_string("ULTIMO",
                                                           "DETPC",
                                                           "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP",
                                                           IpMaquina,
                                                           EmpCodigo) Then
                            TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO",
                                                           "DETPC",
                                                           "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP",
                                                           IpMaquina,
                                                           EmpCodigo)
                        Else
                            TextBox4.Text = ""
                        End If
                        If TextBox4.Text <> "" Then
                            TextBox4.Text = Val(TextBox4.Text) + 1
                            If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2",
                                                                          "DETPC",
                                                                          "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP",
                                                                          IpMaquina,
                                                                          CStr(EmpCodigo)) Then TextBox4.Text = ""
                        End If

                    Catch
                        Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                        huboError = True
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox4.Text = ""

                    Finally
                        If huboError Then
                            TextBox3.Focus()
                        ElseIf TextBox4.Text = "" Then
                            Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                            nomImpresora = ""
                            TextBox3.Tag = 0
                            TextBox3.Text = ""
                            Label20.Text = ""
                            TextBox4.Text = ""
                            TextBox3.Focus()
                        Else
                            If nomImpresora = "" Or nomImpresora = "0" Then
                                Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                            Else
                                Dim PrintDocument As New System.Drawing.Printing.PrintDocument
                                PrintDocument.PrinterSettings.PrinterName = nomImpresora
                                If PrintDocument.PrinterSettings.IsValid = False Then
                                    Mensaje("La impresora especificada no es válida", WinPopup1)
                                    nomImpresora = ""
                                End If
                                PrintDocument.Dispose()
                            End If
                        End If
                    End Try
                End If
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)


        If cmdGrabar.Enabled Then
            If ControlFechaCierre(Fecha1.FechaCadena) = False Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
                Fecha1.Text = ""
                Fecha1.Focus()
            Else
                Dim Year As String
                Year = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))

                Year = CDate(Year).Year

                If CDate(Fecha1.Text).Year > Year Then
                    MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                    Fecha1.Focus()
                Else

                End If
            End If
        End If


    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label13, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled Then
            If TextBox6.Text.Trim = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
                DecimalMoneda()
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim lblDescripcion As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, lblDescripcion, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If cmdGrabar.Enabled Then
            If TextBox11.Text <> "" Then
                Dim OrdenProduccion As Long
                OrdenProduccion = funcion.Validar_Tabla_Sin_Empresa("CODORDENPRODUCCION",
                                            "ORDENPRODUCCIONPREMEZCLA",
                                            "CODCOMPROBANTE = " & CDbl(Val(TextBox7.Tag)) & " AND CODPROVEEDOR = " & CDbl(Val(TextBox2.Tag)) & " AND NUMEROOP",
                                            TextBox11.Text)
                If OrdenProduccion = 0 Then
                    Mensaje("Orden de Producción no existe", WinPopup1)
                    TextBox11.Tag = 0
                    TextBox11.Text = ""
                    TextBox11.Focus()
                Else
                    TextBox11.Tag = OrdenProduccion
                    TextBox9.Tag = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO",
                                                "ORDENPRODUCCIONPREMEZCLADETALLE",
                                                "CODORDENPRODUCCION",
                                                CDbl(Val(TextBox11.Tag)))

                    If CDec(sentIngresoDerivadoProducto.DevuelveCantidad(CLng(Val(TextBox11.Tag)),
                                                                         CLng(Val(TextBox9.Tag)))) = 0 Then
                        Mensaje("Orden de Producción de Pre-Mezcla para Derivados ya fue totalmente ingresada", WinPopup1)
                        TextBox11.Tag = 0
                        TextBox11.Text = ""
                        TextBox9.Tag = 0
                        TextBox11.Focus()
                        Exit Sub
                    End If


                    TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CDbl(Val(TextBox9.Tag)), EmpCodigo)
                    TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CDbl(Val(TextBox9.Tag)), EmpCodigo)


                    If TextBox6.Text = "" Then
                        TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "ORDENPRODUCCIONPREMEZCLA", "CODORDENPRODUCCION",
                                                            OrdenProduccion, EmpCodigo)
                        TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", CDbl(Val(TextBox6.Tag)), EmpCodigo)
                        Label13.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CDbl(Val(TextBox6.Tag)), EmpCodigo)
                    Else
                        If TextBox6.Tag <> funcion.Validar_Tabla("CODMONEDA", "ORDENPRODUCCIONPREMEZCLA",
                                                                "CODORDENPRODUCCION",
                                                                 OrdenProduccion, EmpCodigo) Then
                            Mensaje("Orden de Producción con Moneda distinta a las ya ingresadas",
                                    Me.WinPopup1)
                            TextBox11.Tag = 0
                            TextBox11.Text = ""
                            TextBox9.Tag = 0
                            TextBox9.Text = ""
                            TextBox10.Text = ""
                            TextBox11.Focus()
                            Exit Sub
                        End If
                    End If

                    TextBox6_Validated(Nothing, Nothing)
                    TextBox9_Validated(Nothing, Nothing)

                End If
            End If
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Not TextBox9.Tag = 0 Then
            cantidad = sentIngresoDerivadoProducto.DevuelveCantidad(TextBox11.Tag,
                                                                    Val(TextBox9.Tag))

            costo = CDec(funcion.Descripcion_Tabla("''), (COSTO",
                                                   "ORDENPRODUCCIONPREMEZCLADETALLE",
                                                   "CODORDENPRODUCCION = " & Val(TextBox11.Tag) & " AND CODPRODUCTO = " & Val(TextBox9.Tag) & " --",
                                                   "",
                                                   EmpCodigo))
            TxtMoneda3.TextoSQL(cantidad)
            TxtMoneda4.TextoSQL(costo)
            TxtMoneda5.TextoSQL(Math.Round((cantidad * costo), canDecimalesRedondeo))
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If cmdGrabar.Enabled Then

            If Not IsNumeric(TxtMoneda3.Text) Then TxtMoneda3.TextoSQL(0)
            If Not IsNumeric(TxtMoneda4.Text) Then TxtMoneda4.TextoSQL(0)

            cantidad = CDec(TxtMoneda3.Text)
            costo = CDec(TxtMoneda5.Text)

            Mensaje(sentIngresoDerivadoProducto.VerificaCantidad(CLng(Val(TextBox11.Tag)),
                                                                 CLng(Val(TextBox9.Tag)),
                                                                 cantidad,
                                                                 estado),
                    WinPopup1)

            If estado = 1 Then
                cantidad = sentIngresoDerivadoProducto.DevuelveCantidad(TextBox11.Tag,
                                                                        Val(TextBox9.Tag))
                TxtMoneda3.TextoSQL(cantidad)
                If cantidad > 0 Then
                    TxtMoneda3.Focus()
                Else
                    TextBox7.Focus()
                End If
            End If


            If cantidad <> 0 Then TxtMoneda4.TextoSQL(costo / cantidad)
        End If
    End Sub


    Public Sub CargaDetalle()
        Dim dt As New DataTable

        dt = sentIngresoDerivadoProducto.DrRecorrerDetalle(Val(TextBox1.Text))

        AgregarNuevaProduccion()
        dtProduccion.Rows.Clear()

        Try
            For i As Integer = 0 To (dt.Rows.Count - 1)
                TextBox7.Tag = dt.Rows(i)("CODCOMPROBANTE")
                TextBox7.Text = dt.Rows(i)("NUMCOMPROBANTE")
                TextBox11.Tag = dt.Rows(i)("CODORDENPRODUCCION")
                TextBox11.Text = dt.Rows(i)("NUMERO")
                TextBox9.Tag = dt.Rows(i)("CODPRODUCTO")
                TextBox9.Text = dt.Rows(i)("CODIGOBARRA")
                TextBox10.Text = dt.Rows(i)("DESPRODUCTO")

                cantidad = dt.Rows(i)("CANTIDAD")
                costo = dt.Rows(i)("COSTO")

                TxtMoneda3.TextoSQL(cantidad)
                TxtMoneda4.TextoSQL(costo)
                costo = (costo * cantidad)
                TxtMoneda5.TextoSQL(costo)
                MakeDataSetProduccion()

                AgregarNuevaProduccion()

            Next
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            dt.Dispose()
            MakeDataStyleProduccion()
            If dtProduccion.Rows.Count <> 0 Then
                dgProduccion.DataSource = dtProduccion
                Dim cell As New DataGridCell(dtProduccion.Rows.Count - 1, 0)
                dgProduccion.CurrentCell = cell
            Else
                dgProduccion.TableStyles.Clear()
                dgProduccion.DataSource = Nothing
            End If

            cmdNuevo.Focus()

        End Try

    End Sub

    Private Sub MakeTableProduccion()

        dtProduccion = New DataTable("dtProduccion")

        Dim dcLIN1 As New DataColumn("LIN", GetType(System.Int64))
        Dim dcCODCOMPROBANTE As New DataColumn("CODCOMPROBANTE", GetType(System.Int64))
        Dim dcCOMPROBANTE1 As New DataColumn("COMPROBANTE", GetType(System.String))
        Dim dcCODORDEN As New DataColumn("CODORDEN", GetType(System.Int64))
        Dim dcORDEN1 As New DataColumn("ORDEN", GetType(System.String))
        Dim dcCODPRODUCTO As New DataColumn("CODPRODUCTO", GetType(System.Int32))
        Dim dcCODIGOBARRA As New DataColumn("CODIGOBARRA", GetType(System.String))
        Dim dcPRODUCTO As New DataColumn("PRODUCTO", GetType(System.String))
        Dim dcMEDIDA As New DataColumn("MEDIDA", GetType(System.String))
        Dim dcCANTIDAD As New DataColumn("CANTIDAD", GetType(System.String))
        Dim dcCOSTO As New DataColumn("COSTO", GetType(System.String))
        Dim dcTOTAL As New DataColumn("TOTAL", GetType(System.String))

        dtProduccion.Columns.Add(dcLIN1)
        dtProduccion.Columns.Add(dcCODCOMPROBANTE)
        dtProduccion.Columns.Add(dcCOMPROBANTE1)
        dtProduccion.Columns.Add(dcCODORDEN)
        dtProduccion.Columns.Add(dcORDEN1)
        dtProduccion.Columns.Add(dcCODPRODUCTO)
        dtProduccion.Columns.Add(dcCODIGOBARRA)
        dtProduccion.Columns.Add(dcPRODUCTO)
        dtProduccion.Columns.Add(dcMEDIDA)
        dtProduccion.Columns.Add(dcCANTIDAD)
        dtProduccion.Columns.Add(dcCOSTO)
        dtProduccion.Columns.Add(dcTOTAL)

    End Sub
    Private Sub MakeDataSetProduccion()

        If EstadoDetalle = 2 Then
            dtProduccion.Rows(Me.Linea)("CODCOMPROBANTE") = Val(TextBox7.Tag)
            dtProduccion.Rows(Me.Linea)("COMPROBANTE") = TextBox7.Text
            dtProduccion.Rows(Me.Linea)("CODORDEN") = Val(TextBox11.Tag)
            dtProduccion.Rows(Me.Linea)("ORDEN") = TextBox11.Text
            dtProduccion.Rows(Me.Linea)("CODPRODUCTO") = Val(TextBox9.Tag)
            dtProduccion.Rows(Me.Linea)("CODIGOBARRA") = TextBox9.Text
            dtProduccion.Rows(Me.Linea)("PRODUCTO") = TextBox10.Text
            dtProduccion.Rows(Me.Linea)("MEDIDA") = funcion.Descripcion_Tabla("U.DESMEDIDA", "UNIDADMEDIDA U INNER JOIN PRODUCTOS P ON P.CODMEDIDA = U.CODMEDIDA", "P.CODPRODUCTO = " & Val(TextBox9.Tag) & "---", "", EmpCodigo)
            dtProduccion.Rows(Me.Linea)("CANTIDAD") = TxtMoneda3.Text
            dtProduccion.Rows(Me.Linea)("COSTO") = TxtMoneda4.Text
            dtProduccion.Rows(Me.Linea)("TOTAL") = TxtMoneda5.Text
            Me.Linea = -1
            EstadoDetalle = 0
        Else
            i = (dtProduccion.Rows.Count + 1)
            dtProduccion.Rows.Add(dtProduccion.NewRow)
            dtProduccion.Rows(i - 1)("LIN") = CInt(i)
            dtProduccion.Rows(i - 1)("CODCOMPROBANTE") = Val(TextBox7.Tag)
            dtProduccion.Rows(i - 1)("COMPROBANTE") = TextBox7.Text
            dtProduccion.Rows(i - 1)("CODORDEN") = Val(TextBox11.Tag)
            dtProduccion.Rows(i - 1)("ORDEN") = TextBox11.Text
            dtProduccion.Rows(i - 1)("CODPRODUCTO") = Val(TextBox9.Tag)
            dtProduccion.Rows(i - 1)("CODIGOBARRA") = TextBox9.Text
            dtProduccion.Rows(i - 1)("PRODUCTO") = TextBox10.Text
            dtProduccion.Rows(i - 1)("MEDIDA") = funcion.Descripcion_Tabla("U.DESMEDIDA", "UNIDADMEDIDA U INNER JOIN PRODUCTOS P ON P.CODMEDIDA = U.CODMEDIDA", "P.CODPRODUCTO = " & Val(TextBox9.Tag) & "---", "", EmpCodigo)
            dtProduccion.Rows(i - 1)("CANTIDAD") = TxtMoneda3.Text
            dtProduccion.Rows(i - 1)("COSTO") = TxtMoneda4.Text
            dtProduccion.Rows(i - 1)("TOTAL") = TxtMoneda5.Text
        End If

        Totales()

    End Sub

End Class
End Namespace
