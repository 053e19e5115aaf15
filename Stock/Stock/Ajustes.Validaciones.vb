Imports System.IO
Imports System.Xml
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Funcion

Namespace stock
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        Dim ncod As Long
        If TextBox9.Text <> "" Then

            ncod = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1 ")
            If ncod <> 0 Then

                Dim cantAnterior As Decimal
                Dim cantactual As Decimal
                Dim cantNueva As Decimal
                If EstadoDetalle = 0 Then
                    cantNueva = 1
                    TxtMoneda3.Text = cantNueva
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If
                For I As Integer = 1 To detAjustes.Rows.Count
                    If EstadoDetalle = 2 And I <> Linea Then

                        If detAjustes.Rows(I - 1)("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Linea = I


                            cantAnterior = detAjustes.Rows(I - 1)("Cantidad")
                            cantactual = TxtMoneda3.Text
                            TxtMoneda3.Text = cantAnterior + cantactual
                            Exit For
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detAjustes.Rows(I - 1)("codigo") = TextBox9.Text Then
                                EstadoDetalle = 2
                                Linea = I


                                cantAnterior = detAjustes.Rows(I - 1)("Cantidad")
                                cantactual = TxtMoneda3.Text
                                TxtMoneda3.Text = cantAnterior + cantactual
                                Exit For
                            End If
                        End If
                    End If
                Next

                If EstadoDetalle = 0 Then
                    TxtMoneda3.Text = 1
                End If
                Dim ds As DataSet

                ds = New DataSet
                TextBox9.Tag = ncod
                ds.Dispose()
                ds.Clear()
                ds = sentAjustes.Productos_Datos(ncod, EmpCodigo, SucCodigo, tipocliente, TextBox6.Tag)
                LimpiarDatabinds()
                LimpiarDatabindsMoneda()
                TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                TxtMoneda4.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))
                TxtMoneda18.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", ds, "Table.COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEDESCUENTO"))
                TxtMoneda27.DataBindings.Add(New Binding("Text", ds, "Table.COSTOPROMEDIO"))


                DecimalCotizacionProducto()

                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                TxtMoneda27.TextoSQL(TxtMoneda27.Text)

                codmoneda = TextBox6.Tag

                precioAjusteLista = CDec(TxtMoneda4.Text)
                If CDbl(TxtMoneda4.Text) = 0 Then
                    TxtMoneda4.Text = TxtMoneda27.Text
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                End If

                CotizacionMonedaProducto()

                If TextBox10.Tag <> TextBox6.Tag Then

                    Dim costopro As Decimal = CDec(TxtMoneda4.Text)
                    Dim cotiz1 As Decimal = CDec(TxtMoneda15.Text)
                    Dim cotiz2 As Decimal = CDec(TxtMoneda1.Text)
                    Dim ultimo As Decimal = 0
                    ultimo = costopro * cotiz1
                    ultimo = ultimo / cotiz2
                    TxtMoneda4.Text = ultimo
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                End If

                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If

                If RadioButton2.Checked = True Then
                    dr = sentAjustes.Producto_Sucursal(TextBox9.Tag, TextBox2.Tag)

                    Dim cantidadPro As Decimal
                    Dim CantidadIngre As Decimal
                    CantidadIngre = CDec(TxtMoneda3.Text)

                    If dr.HasRows Then
                        Do While dr.Read
                            cantidadPro = CDec(dr("cantidad"))
                            If cantidadPro = 0 And StockNegativo = 0 Then

                            Else

                            End If
                        Loop
                    Else
                        If StockNegativo = 0 Or dr.HasRows = False Then

                            men = "Este producto no Existe en esta Sucursal...Verifique!!!"
                            TextBox9.Focus()
                            MsgBox(men, MsgBoxStyle.Critical, "Ajuste")

                            limpiarDetalle()
                        End If


                    End If
                    dr.Close()

                End If

                Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
                Dim p2 As Decimal = CDec(TxtMoneda4.Text)
                TxtMoneda6.TextoSQL(cantidad * p2)
            Else
                Mensaje("El codigo de producto no existe")

                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
            cmdGrabar.Focus()
        End If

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
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If

            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")

            End If

            If TextBox3.Text.Trim = "COMPR" Then
                Call VERIFICARNOTADEBITO()
            End If
        End If
    End Sub
    Public Function VERIFICARNOTADEBITO() As Object
        Dim BaseDatos As String = sentFuncion.ExecuteScalar("SELECT LTRIM(RTRIM(BD_CONEXION)) FROM CONFIGURACION")
        If BaseDatos <> "" Then
            Dim CODIGOVENTA As Long = sentFuncion.ExecuteScalar(" SELECT CASE WHEN COUNT(V.CODVENTA) = 0 THEN 0 ELSE MAX(V.CODVENTA) END FROM " &
                                                                BaseDatos & ".dbo.VENTAS V, " & BaseDatos & ".dbo.CLIENTES C WHERE V.CODCLIENTE = C.CODCLIENTE AND V.NUMVENTA='" & TextBox4.Text.Trim.Replace("'", "''") & "' AND V.FECHAVENTA='" & TextBox5.Text.Trim.Replace("'", "''") & "' AND RTRIM(C.OBSERVACION) = '" & TextBox2.Text.Trim.Replace("'", "''") & "' ")
            If CODIGOVENTA > 0 Then
                'SENTENCIA PARA TRAER EL DETALLE DE LA NOTA DE DEBITO
                Dim CARGARDETALLEAJUSTE = sentAjustes.DtDetalleNotaDebito(CODIGOVENTA, BaseDatos, EmpCodigo)
                If CARGARDETALLEAJUSTE.Rows.Count > 0 Then
                    For i As Integer = 0 To CARGARDETALLEAJUSTE.Rows.Count - 1 'SI TRAE ESTA NOTA DE DEBITO CARGA EL DETALLE
                        TextBox9.Text = CARGARDETALLEAJUSTE.Rows(i).Item("CODIGOBARRA")
                        TextBox9.Tag = CARGARDETALLEAJUSTE.Rows(i).Item("CODPRODUCTO")
                        TextBox10.Text = CARGARDETALLEAJUSTE.Rows(i).Item("DESPRODUCTO")
                        TxtMoneda3.TextoSQL(CDec(CARGARDETALLEAJUSTE.Rows(i).Item("CANTIDAD")))
                        TxtMoneda4.TextoSQL(CDec(CARGARDETALLEAJUSTE.Rows(i).Item("ULTIMOCOSTO")))
                        TxtMoneda27.TextoSQL(0)
                        TxtMoneda18.TextoSQL(0)

                        agregarDetalle()
                    Next
                    COMPRA = 1
                    TextBox7.Text = "4"
                    TextBox7_Validated(Nothing, Nothing)
                Else
                    MsgBox("No se pudo recuperar el detalle del comprobante, contacte con su administrador")
                End If

                TextBox9.Enabled = CBool("False")
                TextBox10.Enabled = CBool("False")
                TxtMoneda3.Enabled = CBool("False")
                TxtMoneda4.Enabled = CBool("False")
                TxtMoneda6.Enabled = CBool("False")
                TextBox5.Enabled = False
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                detAjustes.Clear()
                limpiarDetalle()
                TxtMoneda12.Text = ""
                TxtMoneda26.Text = ""
                TextBox9.Enabled = CBool("True")
                TextBox10.Enabled = CBool("True")
                TxtMoneda3.Enabled = CBool("True")
                TxtMoneda4.Enabled = CBool("True")
                TxtMoneda6.Enabled = CBool("True")
                COMPRA = 0
            End If
        End If
    End Function
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True Then
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label1, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
        End If
    End Sub

    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox9.Focus()
        End Select
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla_Ultimo("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                txtFocus.Focus()
        End Select

    End Sub

    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        TextBox7.Tag = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", TextBox7.Text, EmpCodigo)
        Label29.Text = sentFuncion.Descripcion_Tabla("DESCONCEPTO", "CONCEPTO", "CODCONCEPTO", TextBox7.Tag, EmpCodigo)
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = True Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = True Then
                TextBox13.Text = 0
            Else
                TextBox13.Text = 1
            End If
        End If
    End Sub

    Private Sub TextBox13_TextChanged(sender As Object, e As EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text.Trim) = 1 Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If
    End Sub
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                RadioButton1.Focus()
        End Select
    End Sub

    Private Sub RadioButton1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RadioButton1.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox7.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RadioButton2.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox7.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton1_KeyDown(sender As Object, e As KeyEventArgs) Handles RadioButton1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                RadioButton2.Focus()
        End Select
    End Sub

    Private Sub RadioButton2_KeyDown(sender As Object, e As KeyEventArgs) Handles RadioButton2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                RadioButton1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function
    Private Sub Ajustes_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim Ruta As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim path As String = System.IO.Path.GetDirectoryName(Ruta)

        Dim file As New FileInfo(path + "\ElriVo.xml")

        Dim doc As New XmlDocument()

        doc.Load(file.FullName)

        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Ajustes" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If node.Attributes.GetNamedItem("key").Value = "AjustesColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "AjustesColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If

        Next

        doc.Save(file.FullName)

    End Sub
    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    Public Sub BuscarXNumero()

        If UsuNivel = 1 Then
            Buscar_Tabla_Ultimo("AJUSTE A INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO", "CONVERT(VARCHAR(10),A.FECHAAJUSTE,103) + ' ' + ISNULL(C.DESCONCEPTO,'')", "A.CODAJUSTE", "ISNULL(A.NUMAJUSTE,'')", "Ajuste", "A.CODEMPRESA= ")
        End If

        If UsuNivel <> 1 Then
            Buscar_Tabla_Ultimo("AJUSTE A INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO", "CONVERT(VARCHAR(10),A.FECHAAJUSTE,103) + ' ' + ISNULL(C.DESCONCEPTO,'')", "A.CODAJUSTE", "ISNULL(A.NUMAJUSTE,'')", "Ajuste", "A.CODSUCURSAL = " & SucCodigo & " AND A.CODEMPRESA= ")
        End If


        If Not Campo_clave_tablas = 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    Private Sub ImprimirComprobante()

        Dim msg As New frmMensaje

        msg.lblMensaje.Text = "Desea imprimir este Comprobante"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            nomImpresora = ""
            Try
                dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquinaImp, EmpCodigo, SucCodigo)
                Try
                    Do While dr.Read
                        nomImpresora = dr("impresora")
                    Loop
                Catch
                    Throw
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
                Mensaje(ex.Message)
                msg.Dispose()
                Exit Sub
            End Try


            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                msg.Dispose()
                Exit Sub
            Else
                PrintReport(nomImpresora)
            End If

        End If

        msg.Dispose()
    End Sub

    Private Sub PrintReport(ByVal printerName As String)

        Dim MyReport As New impAjuste
        Dim Margin As PageMargins
        Margin = MyReport.PrintOptions.PageMargins

        Margin.bottomMargin = 350
        Margin.leftMargin = 350
        Margin.rightMargin = 350
        Margin.topMargin = 350
        ' Call the ApplyPageMargins method applying the PageMargins 
        MyReport.PrintOptions.ApplyPageMargins(Margin)

        MyReport.SetDataSource(impcomprobante())

        MyReport.PrintOptions.PrinterName = printerName
        MyReport.PrintToPrinter(2, False, 0, 0)
        MyReport.Close()
        MyReport.Dispose()
    End Sub

    Public Function impcomprobante() As System.Data.DataSet
        Dim funcion As New Sistema
        Dim ruta As String
        Dim reportes As New SentInformes.Informes
        Dim cr As New VerInformes
        ruta = funcion.AppPath

        Try
            Dim sfinruta As String
            sfinruta = ruta.Substring(ruta.Length - 3, 3)
            If sfinruta = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4)
            End If
        Finally
        End Try

        ruta = ruta + "\DsBalance.xsd"

        Return reportes.ImpAjuste(ruta, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion,
                                 Val(TextBox1.Text))
    End Function

    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        If cmdGrabar.Enabled = True Then

            If TxtMoneda3.Text.Length = 0 Then
                TxtMoneda3.Text = 0
            End If
            If TxtMoneda4.Text.Length = 0 Then
                TxtMoneda4.Text = 0
            End If

            If RadioButton2.Checked = True Then
                dr = sentAjustes.Producto_Sucursal(TextBox9.Tag, TextBox2.Tag)

                Dim cantidadPro As Decimal

                Dim CantidadIngre As Decimal
                CantidadIngre = CDec(TxtMoneda3.Text)

                If dr.HasRows Then
                    Do While dr.Read
                        cantidadPro = CDec(dr("cantidad"))
                        If cantidadPro = 0 And StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            TextBox9.Focus()

                            MsgBox(men, MsgBoxStyle.Critical, "Ajuste")

                        Else
                            If CantidadIngre > cantidadPro And StockNegativo = 0 Then
                                men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                TextBox9.Focus()
                                MsgBox(men, MsgBoxStyle.Critical, "Ajuste")
                            End If

                        End If
                    Loop
                Else
                    If StockNegativo = 0 Then
                        men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                        TextBox9.Focus()
                        MsgBox(men, MsgBoxStyle.Critical, "Ajuste")

                    End If


                End If
                dr.Close()


            End If

            Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
            Dim p2 As Decimal = CDec(TxtMoneda4.Text)
            TxtMoneda6.TextoSQL(cantidad * p2)
        End If
    End Sub

    Private Sub BuscarProductos()
        Dim busca As String = TxtMoneda1.Text

        busca = busca.Replace(".", "")
        busca = busca.Replace(",", ".")

        If busca = "0" Then
            busca = "1"
        End If
        Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Productos", "P.PRODUCTOACTIVO =1 AND CODEMPRESA=")
        If Not Campo_clave_tablas = 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas

        End If
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub
End Class
End Namespace
