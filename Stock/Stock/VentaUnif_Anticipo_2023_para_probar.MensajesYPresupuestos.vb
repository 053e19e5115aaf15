Option Compare Text

Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic
Imports Funcion

Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form


    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCondicionPago.Validated
        If CmdGrabar.Enabled = True Then
            Dim vv As String = sentfuncion.Descripcion_Tabla("MODALIDADPAGO", "CONDICIONPAGO", "CODCONDICION", TxtCondicionVenta.Tag, EmpCodigo, True)

            If vv = "1" Then
            Else

                If CmdGrabar.Text = "&Grabar" Then
                    TxtCondicionPago.Text = UCase(TxtCondicionPago.Text)
                    LblCondicionPago.Text = ""
                    TxtCondicionPago.Tag = sentfuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "CAJA = 1 AND NUMFORCOBRO", TxtCondicionPago.Text, EmpCodigo, True)
                    If TxtCondicionPago.Tag = 0 Then
                        Mensaje("Codigo no existe...Verifique!!!")
                        TxtCondicionPago.Focus()
                    Else
                        LblCondicionPago.Text = sentfuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", TxtCondicionPago.Text, EmpCodigo, True)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub LinkLblFacturaDE_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLblFacturaDE.LinkClicked
        If TxtCodventa.Text <> "" Then
            Dim objfce As New FacturacionElectronica.DatosComprobanteDE(Val(TxtCodventa.Text.Trim), FacturacionElectronica.VentaDE.getDatosTabla(), UsuCodigo, CShort(EmpCodigo), NumSistemas)
            objfce.ShowDialog()
        End If
    End Sub

    Private Sub TxtTipoComprobante_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTipoComprobante.TextChanged

    End Sub

    Private Sub Mensajecheque()
        Dim f As New frmMensajeSiNo
        f.TopLeftColor.Color = System.Drawing.Color.DarkOrange
        sino = ""
        f.TextBox19.Focus()
        f.Text = "ADVERTENCIA "
        f.Label35.Text = "EL CLIENTE POSEE CHEQUES RECHAZADOS "
        f.Label1.Text = "¿DESEA CONTINUAR? "
        f.ShowDialog()
        sino = f.TextBox19.Text.Trim.ToUpper
        f.Dispose()
    End Sub

    Private Sub MensajechequeND()
        Dim f As New frmMensajeSiNo
        f.TopLeftColor.Color = System.Drawing.Color.DarkOrange
        sino = ""
        f.TextBox19.Focus()
        f.Text = "ADVERTENCIA "
        f.Label35.Text = "EL CLIENTE POSEE CHEQUES NO DEPOSITADOS "
        f.Label1.Text = "¿DESEA CONTINUAR? "
        f.ShowDialog()
        sino = f.TextBox19.Text.Trim.ToUpper
        f.Dispose()
    End Sub

    Private Sub Mensajecosto()
        Dim f As New frmMensajeSiNo
        f.TopLeftColor.Color = System.Drawing.Color.DarkOrange
        sino = ""
        f.TextBox19.Focus()
        f.Text = "ADVERTENCIA "
        f.Label35.Text = "EL PRECIO DE VENTA ES MENOR AL COSTO DEL PRODUCTO "
        f.Label1.Text = "¿DESEA CONTINUAR? "
        f.ShowDialog()
        sino = f.TextBox19.Text.Trim.ToUpper
        f.Dispose()
    End Sub

    Private Sub CmdImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdImprimir.Click

        ModuloCodigo = "ReimprimirFactura"

        If sentfuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado... Usted no puede reimprimir comuniquese con el administrador!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        If TxtCodventa.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        If Val(TxtCodventa.Text) = 0 Then
            Mensaje("No se ha seleccionado una venta para imprimir")
            Exit Sub
        End If


        Call TextBox3_Validated(Nothing, Nothing)

        Call ImprimirComprobante2()

    End Sub

    Public Sub Traerdatosempresa()

        Try

            codcompro = sentfuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, True)
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                TxtTipoComprobante.Tag = 0
                TxtTipoComprobante.Text = ""
                TxtTipoComprobante.Focus()
            End If

            dr = sentdetpc.Ultimo(codcompro, IpMaquina2, EmpCodigo, SucCodigo)
            Try
                While dr.Read
                    Me.Timbrado = dr.Item("NROTIMBRADO")
                    HabTimbrado = dr.Item("HABTIMBRADO")
                    Me.iniciovigencia = dr.Item("FECHAVALIDEZINICIO")
                    Me.finvigencia = dr.Item("FECHAVALIDEZFIN")
                End While

            Catch
            Finally
                dr.Close()

            End Try

        Catch
        End Try

    End Sub

    Private Sub TxtTotalPresupuestos_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalPresupuestos.TextChanged

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnviarMail.Click
        Dim tipo_venta As String = sentFunction.Descripcion_Tabla("ESTADOSET", "ventasde", "codventa = " & CLng(Val(TxtCodventa.Text)) & " -------", TxtCodventa.Text, EmpCodigo, True)
        If tipo_venta <> "APROBADO" Then
            Mensaje("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
            Return
        End If

        Mensaje("Se esta enviando el correo...")
        cmdEnviarMail.Enabled = False
        Dim cdc = sentFunction.Descripcion_Tabla("cdc", "ventasde", "codventa = " & CLng(Val(TxtCodventa.Text)) & " -------", TxtCodventa.Text, EmpCodigo, True)
        Dim Vfe As New FacturacionElectronica.VentaDE(EmpCodigo)
        Vfe.DocumentoAprobado(cdc)
        cmdEnviarMail.Enabled = True
    End Sub

    Private Sub TxtObra_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtObra.TextChanged

    End Sub

    Private Sub TxtPresupuesto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPresupuesto.TextChanged

    End Sub

    Private Sub DgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles DgDetalle.Navigate

    End Sub

    Private Sub TxtNumVenta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNumVenta.TextChanged

    End Sub

    Private Sub txtComprobanteAnticipo_TextChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub Impfactura2(ByVal nomImpresora As String, ByVal nomImpresora2 As String)

        Dim i As Integer = 1
        Dim rutadsBalance As String
        Dim modsist As New Funcion.Sistema
        Dim instinfo As New SentInformes.Informes

        i = 1

        Do
            rutadsBalance = modsist.AppPath(False)
            If Debugger.IsAttached Then
                nomImpresora = "PrimoPDF"
            End If

            Dim f As CrystalDecisions.CrystalReports.Engine.ReportDocument

            Try
                Dim cad As String = rutadsBalance.Substring(rutadsBalance.Length - 3, 3)

                If cad = "bin" Then
                    rutadsBalance = rutadsBalance.Substring(0, rutadsBalance.Length - 4)
                End If
            Finally
            End Try

            rutadsBalance = rutadsBalance & "\DsBalance.xsd"

            If TxtTipoComprobante.Text = "CON" Or TxtTipoComprobante.Text = "CRE" Then

                f = New impFacturaAutoimpresor
                f.SetDataSource(instinfo.Impfacturaautoimpresorfinal2(rutadsBalance, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TxtCodventa.Text, canDecimales, TextBox25.Text, sino, Timbrado, HabTimbrado, iniciovigencia, finvigencia, i, TxtPresupuesto.Text))
            Else

                Dim Estadoset As String
                Estadoset = sentfuncion.ExecuteScalar("SELECT UPPER(RTRIM(ISNULL(MENSAJESET,'')))MENSAJESET  FROM VENTASDE WHERE CODVENTA = " & CLng(Val(TxtCodventa.Text)) & " ")
                If Estadoset = "" Then
                    Mensaje("ATENCION!!! La venta aún no cuenta con CDC")
                Else
                    If Estadoset <> "APROBADO" Then
                        Mensaje("ATENCION!!! La venta cuenta con un valor distinto a APROBADO")
                    End If
                End If


                f = New impFacturaElectronica
                Dim ds As DataSet = instinfo.ImpfacturaautoimpresorDE(rutadsBalance, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TxtCodventa.Text, canDecimales, TextBox25.Text, HabTimbrado, finvigencia, i, TxtVendedor.Text.Trim)
                f.SetDataSource(ds)
            End If

            Select Case i
                Case 1 : f.PrintOptions.PrinterName = nomImpresora
                Case 2 : f.PrintOptions.PrinterName = nomImpresora
                Case 3 : f.PrintOptions.PrinterName = nomImpresora2
            End Select

            f.PrintToPrinter(1, False, 0, 0)
            f.Close()
            f.Dispose()
            i = i + 1
        Loop Until i > 3

        Call sentfuncion.ExecuteScalar("UPDATE VENTAS SET IMPRESO=1 where CODVENTA = " & CLng(Val(TxtCodventa.Text)) & " ")

    End Sub


    Private Sub TextBox26_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtObra.Validated
        If CmdGrabar.Enabled = True Then
            If TxtObra.Text = "" Then
                LblObra.Text = ""
                TxtVendedor.Focus()
            Else
                TxtObra.Text = UCase(TxtObra.Text)
                LblObra.Text = ""
                TxtObra.Tag = sentfuncion.ExecuteScalar("SELECT CODOBRA FROM OBRA WHERE CODCLIENTE = " & TxtCliente.Tag & " AND NUMOBRA = '" & TxtObra.Text.Replace("'", "''") & "'")
                If TxtObra.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TxtObra.Text = ""
                    TxtObra.Focus()
                Else
                    LblObra.Text = sentfuncion.Descripcion_Tabla("DESOBRA", "OBRA", "CODOBRA", Me.TxtObra.Tag, EmpCodigo, True)
                End If
            End If
        End If
    End Sub


    Private Sub Txt_Transaccion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Transaccion.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("TIPOTRANSACCION", "LTRIM(RTRIM(DESTIPOTRANSACCION))", "CODTIPOTRANSACCION", "NUMTIPOTRANSACCION", "Buscar Tipo Transaccion", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                Txt_Transaccion.Tag = 0
                Txt_Transaccion.Text = ""
            Else
                Txt_Transaccion.Tag = Campo_clave_tablas
                Txt_Transaccion.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If tecla = 13 Then
            CmdGrabar.Focus()
        End If
    End Sub

    Private Sub Txt_Transaccion_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt_Transaccion.Validated
        If CmdGrabar.Enabled = True Then
            If Txt_Transaccion.Text <> "" Then
                Txt_Transaccion.Tag = sentfuncion.Validar_Tabla("CODTIPOTRANSACCION", "TIPOTRANSACCION", "NUMTIPOTRANSACCION", Txt_Transaccion.Text, EmpCodigo, True)
                If Txt_Transaccion.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    Txt_Transaccion.Focus()
                Else
                    LblTipoTransaccion.Text = sentfuncion.Descripcion_Tabla("DESTIPOTRANSACCION", "TIPOTRANSACCION", "CODTIPOTRANSACCION", Txt_Transaccion.Tag, EmpCodigo, True)
                End If
            End If
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Panel3.Visible = True
        Txt_Presupuestos.Text = ""
        Txt_Presupuestos.Tag = Nothing
        Txt_Presupuestos.Focus()

        'actualiza el grid o reset del grid
        Dim p As DataTable = dtPresupuestos.Copy
        Panel3.Tag = p

        DGPresupuestos.DataSource = Panel3.Tag
    End Sub

    Private Sub Txt_Presupuesto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Presupuestos.KeyPress
        Dim tecla As Short

        tecla = Asc(e.KeyChar)

        If InStr(StringCadena, vb.Chr(tecla), CompareMethod.Text) = 0 Then
            tecla = 0
        Else
            If tecla = 42 Then
                Buscar_Tabla_Ultimo("PRESUPUESTOVENTAS", "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "CODPRESUPUESTO", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "Buscar Presupuesto", "ESTADO <>  5 AND CODVENTAS IS NULL AND CONANTICIPO = 1 AND TIPOPRECIO = " & tipoprecio & " AND CODEMPRESA = ", "", "", "CAST(TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO AS FLOAT)", "Total Presupuesto", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = "0" Then
                    Txt_Presupuestos.Tag = 0
                    Txt_Presupuestos.Text = ""
                Else
                    Dim g As New TxtMoneda.TxtMoneda
                    g.TextoSQL(Campo1_clave)

                    Txt_Presupuestos.Tag = g.Text
                    Txt_Presupuestos.Text = Campo_descripcion_tablas.Split("-"c)(0).Trim
                    Dim dr As DataRow = Panel3.Tag.NewRow

                    dr.Item("TOTAL") = Txt_Presupuestos.Tag
                    dr.Item("PRESUPUESTO") = Txt_Presupuestos.Text
                    Try
                        Panel3.Tag.rows.add(dr)
                    Catch ex As System.Data.ConstraintException
                        Mensaje("Este presupuesto ya fue añadido")
                    Catch ex As Exception
                        MessageBox.Show(ex.ToString)
                    End Try

                    Txt_Presupuestos.Text = ""
                    Txt_Presupuestos.Tag = Nothing

                End If
            End If
            If tecla = 13 Then
                If Txt_Presupuestos.Text.Trim.Length = 0 Then
                    Me.Button3.Focus()
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Txt_Presupuesto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt_Presupuestos.Validated
        If Txt_Presupuestos.Text <> "" Then
            If sentfuncion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", Txt_Presupuestos.Text.Trim, EmpCodigo, True) = 0 Then
                Mensaje("No existe el presupuesto")
                Txt_Presupuestos.Text = ""
                Txt_Presupuestos.Tag = Nothing
            Else
                Txt_Presupuestos.Tag = sentfuncion.Descripcion_Tabla("CAST(TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO AS FLOAT)", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", Txt_Presupuestos.Text.Trim, EmpCodigo, True)
                Dim g As New TxtMoneda.TxtMoneda
                g.TextoSQL(Txt_Presupuestos.Tag)
                Txt_Presupuestos.Tag = g.Text
                Dim dr As DataRow = Panel3.Tag.NewRow
                dr.Item("TOTAL") = Txt_Presupuestos.Tag
                dr.Item("PRESUPUESTO") = Txt_Presupuestos.Text.Trim
                Try
                    Panel3.Tag.rows.add(dr)

                Catch ex As System.Data.ConstraintException
                    Mensaje("Este presupuesto ya fue añadido")

                End Try
                Txt_Presupuestos.Text = ""
                Txt_Presupuestos.Tag = Nothing
            End If
        End If
    End Sub

    Private Sub VentaPresupuesto2022_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Alt Then
            Call LinkLabel1_LinkClicked(Nothing, Nothing)
        End If
    End Sub

    Private Sub TxtObservacion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtObservacion.KeyPress, TextBox1.KeyPress, TextBox10.KeyPress
        Dim tecla As Short

        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            TxtFocus.Text = "linea"
            TxtFocus.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtObservacion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtObservacion.KeyDown, TextBox1.KeyDown, TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtDetalleGravada.Focus()
            Case Keys.Down
                TxtProducto.Focus()
            Case Else

        End Select
    End Sub

    Private Sub DGPresupuestos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGPresupuestos.KeyDown
        If e.KeyValue = Keys.Delete Then
            Try
                For Each _Row As DataGridViewRow In Me.DGPresupuestos.SelectedRows
                    Me.DGPresupuestos.Rows.Remove(_Row)
                Next

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub DGPresupuestos_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DGPresupuestos.RowsRemoved
        Dim val As Decimal
        val = 0
        ' Mono's grid also raises this when the form is disposed, with no quotes panel open.
        If Panel3.Tag Is Nothing Then Exit Sub
        For Each r As DataRow In Panel3.Tag.rows
            Try
                val += r.Item("TOTAL")
            Catch ex_rnit As RowNotInTableException

            Catch ex_drnia As DeletedRowInaccessibleException

            End Try

        Next
        TxtTotalPresupuestos.TextoSQL(val)

        MakeTotales2022()

    End Sub

    Private Sub DGPresupuestos_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DGPresupuestos.RowsAdded
        Dim val As Decimal
        For Each r As DataRow In Panel3.Tag.rows
            val += r.Item("TOTAL")
        Next
        TxtTotalPresupuestos.TextoSQL(val)
        MakeTotales2022()
    End Sub

End Class
End Namespace
