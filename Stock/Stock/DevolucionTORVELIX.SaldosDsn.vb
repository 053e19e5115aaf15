Imports System.Drawing.Printing
Imports System.Windows.Forms.ToolTip
Imports LibStock
Imports Stock.BD
Imports Stock.Funciones
Imports Stock.TxtMoneda


Namespace Stock
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

    Function aplicaReciboaCuenta(ByVal importe As Decimal) As Boolean
        Dim frm As New CobroCliente
        frm.Texto()
        frm.Nuevo()
        frm.TextBox2.Text = TextBox11.Text
        frm.TextBox2.Tag = TextBox11.Tag
        frm.Label9.Text = Label30.Text
        frm.TextBox3.Text = TextBox2.Text
        frm.TextBox3.Tag = TextBox2.Tag
        frm.Label10.Text = Label19.Text
        frm.TextBox4.Text = TextBox3.Text
        frm.TextBox4.Tag = TextBox3.Tag
        frm.Label11.Text = Label20.Text
        frm.TextBox5.Text = TextBox4.Text
        frm.TextBox9.Text = Fecha1.FechaCadena
        frm.TextBox30.Text = Fecha1.FechaCadena
        frm.TextBox6.Text = TextBox6.Text
        frm.TextBox6.Tag = TextBox6.Tag
        frm.Label12.Text = Label21.Text
        Dim decMoneda1, decMoneda2 As Decimal
        decMoneda1 = TxtMoneda1.Text
        decMoneda2 = TxtMoneda2.Text
        frm.TxtMoneda25.TextoSQL(CStr(decMoneda1))
        frm.TxtMoneda26.TextoSQL(CStr(decMoneda2))
        frm.TxtMoneda1.Text = importe
        frm.TxtMoneda3.Text = importe
        frm.TxtMoneda1.TextoSQL(frm.TxtMoneda1.Text)
        frm.TxtMoneda3.TextoSQL(frm.TxtMoneda3.Text)

        frm.TextBox51.Text = "NC"
        frm.TextBox24.Text = ""
        frm.TextBox51.Tag = funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, EmpCodigo)
        If frm.TextBox51.Tag = 0 Then
            Mensajes("Codigo de forma de cobro no existe...Verifique!!!")
            frm.TextBox51.Focus()
        Else
            frm.TextBox24.Text = funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frm.TextBox51.Text, EmpCodigo)
        End If

        frm.TextBox50.Text = TextBox6.Text
        frm.TextBox50.Tag = TextBox6.Tag
        frm.TextBox25.Text = Label21.Text
        frm.TxtMoneda5.Text = TxtMoneda1.Text
        frm.TxtMoneda6.Text = TxtMoneda2.Text
        frm.TxtMoneda4.Text = importe
        frm.TextBox10.Tag = funcion.Validar_Tabla("CODCOBRADOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
        frm.TextBox10.Text = funcion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", frm.TextBox10.Tag, EmpCodigo)
        frm.Label16.Text = funcion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", frm.TextBox10.Tag, EmpCodigo)
        frm.TextBox26.Visible = True
        frm.TextBox27.Visible = True
        frm.TextBox28.Visible = True
        frm.TextBox26.Text = TextBox3.Text
        frm.TextBox26.Tag = TextBox3.Tag
        frm.TextBox27.Text = Label20.Text
        frm.TextBox28.Text = TextBox4.Text
        frm.CheckedListBox1.SetItemChecked(0, False)
        frm.CheckedListBox1.SetItemChecked(1, False)
        frm.CheckedListBox1.SetItemChecked(0, True)
        frm.CheckedListBox1.SelectedIndex = 1
        frm.TextBox12.Text = "0"
        frm.cargaFormaPago()
        frm.Grabar()
        Dim aplicado As Boolean = Val(frm.TextBox1.Text) > 0
        frm.Dispose()
        If aplicado Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub saldocliente()
        totalsaldo = 0
        dr = sentDevolucion.SaldoCliente(CLng(TextBox2.Tag), EmpCodigo, Fecha1.FechaCadena)
        Try
            While dr.Read
                totalsaldo = totalsaldo + dr("SALDOCLIENTE")
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            'lector,reader cierre
            dr.Close()
        End Try
    End Sub

    Private Sub saldofactura()
        totalsaldofactura = 0
        dr = ZalroRex.Debitos_ClienteFactura(CLng(TextBox7.Tag), EmpCodigo)
        Try
            While dr.Read
                totalsaldofactura = totalsaldofactura + dr("SALDOMONEDAPRINCIPAL")
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            'lector,reader cierre
            dr.Close()
        End Try
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If cmdGrabar.Enabled Then
            TextBox13.Text = TextBox13.Text.ToUpper
            TextBox13.Tag = funcion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
            If TextBox13.Tag = 0 Then
                Mensajes("Codigo no existe...Verifique!!!")
                Label29.Text = ""
                TextBox13.Focus()
            Else
                Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
            End If
        End If
        Dim regFechaValidez As String = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox13.Tag), EmpCodigo)

        If regFechaValidez <> "0" Then
            FechaValidez = CDate(regFechaValidez)
            Dim FechaActual As Date = CDate(Fecha1.Text)

            If CDate(FechaValidez) >= FechaActual Then

                Dim codSucursal As Long = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                Dim NumSucursal As String = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, EmpCodigo)

                If cmdGrabar.Enabled = True And TextBox13.ReadOnly = False Then
                    If Not TextBox13.Tag = 0 Then
                        Try
                            If Not funcion.Validar_Tabla_cod_string("ULTIMO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox13.Tag), EmpCodigo) = Nothing Then
                                TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox13.Tag), EmpCodigo)
                            Else
                                TextBox4.Text = ""
                            End If

                            TimbradoVendedor = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox13.Tag), EmpCodigo)
                            Sucursal = ""
                            Ip = ""
                            If TextBox4.Text <> "" Then
                                TextBox4.Text = Val(TextBox4.Text) + 1
                                If TextBox3.Tag <> RANGOTICKET Then
                                    NumsucursalTimb = NumSucursal
                                    If NumsucursalTimb.Trim.Length < 3 Then
                                        For I As Long = 1 To 3 - NumsucursalTimb.Trim.Length
                                            NumsucursalTimb = "0" & NumsucursalTimb
                                        Next
                                    End If
                                    Sucursal = NumsucursalTimb

                                    ipboleta = funcion.Descripcion_Tabla("PUNTOEXPEDISION", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                                    If ipboleta.Trim.Length < 3 Then
                                        For I As Long = 1 To 3 - ipboleta.Trim.Length
                                            ipboleta = "0" & ipboleta
                                        Next
                                    End If
                                    Ip = ipboleta

                                    Dim numeroComprobante As String = TextBox4.Text.Trim
                                    If numeroComprobante.Trim.Length < 7 Then
                                        For I As Long = 1 To 7 - numeroComprobante.Trim.Length
                                            numeroComprobante = "0" & numeroComprobante
                                        Next
                                    End If

                                    Label61.Text = NumsucursalTimb & ipboleta & numeroComprobante
                                    TextBox20.Text = TimbradoVendedor
                                    FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND NROTIMBRADO", TimbradoVendedor, EmpCodigo)
                                    Dim controlTimbrado As String = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, EmpCodigo)

                                    If controlTimbrado = 1 Then
                                        If TimbradoVendedor = "0" Then
                                            Mensajes("El numero de comprobante no esta dentro del rango de ese timbrado. Favor verificar!")
                                            TextBox20.Text = ""
                                            TextBox20.Focus()
                                            Exit Sub
                                        Else
                                            If CDate(FechaValidez) < FechaActual Then
                                                Mensajes("El número de timbrado ha expirado. Favor verificar!")
                                                TextBox20.Focus()
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                Else
                                    Label61.Text = TextBox4.Text
                                End If

                                If funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ") > 0 Then
                                    Mensajes("Número de Comprobante ya Existe.!!!")
                                    TextBox13.Focus()
                                End If
                                If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox13.Tag), EmpCodigo) Then
                                    TextBox4.Text = ""
                                    Label61.Text = ""
                                End If
                            End If
                        Catch
                            Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                            nomImpresora = ""
                            TextBox13.Tag = 0
                            TextBox13.Text = ""
                            Label29.Text = ""
                            TextBox4.Text = ""
                        Finally
                            If TextBox4.Text = "" Then
                                Mensajes("Este comprobante no tiene un rango de número asignado")
                                nomImpresora = ""
                                TextBox13.Tag = 0
                                TextBox13.Text = ""
                                Label29.Text = ""
                                TextBox4.Text = ""
                                TextBox13.Focus()
                            Else
                                NumeroSugerido = TextBox4.Text
                                If nomImpresora = "" Or nomImpresora = "0" Then
                                    Mensajes("Esta maquina no tiene definida una impresora válida")
                                Else
                                    Dim validImp As New PrintDocument
                                    validImp.PrinterSettings.PrinterName = nomImpresora
                                    If Not validImp.PrinterSettings.IsValid Then
                                        Mensajes("La impresora especificada no es válida")
                                        nomImpresora = ""
                                    End If
                                    validImp.Dispose()
                                End If
                            End If
                        End Try
                    Else
                        nomImpresora = ""
                        TextBox4.Text = ""
                    End If
                End If
            Else
                Mensajes("EL vendedor no pertenece a esta sucursal")
                If TextBox3.Text = "" Then
                    TextBox13.Text = ""
                    TextBox3.Focus()
                Else
                    TextBox13.Text = ""
                    TextBox13.Focus()
                End If
            End If

        Else
            Mensajes("El comprobante de este vendedor no tiene fecha de validez")
            TextBox13.Focus()
        End If

    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Label61.Focus()
        End If
        If KeyAscii = 42 Then
            Dim dataTb12 As New DataSet
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox13.Tag = MdBuscador.Campo_clave_tablas
                TextBox13.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Label61_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Label61.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Label61.Focus()
        End Select
    End Sub
    Private Sub Label61_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Label61.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If cmdGrabar.Enabled Then
            If TextBox11.Text.Length = 0 Then
                Exit Sub
            End If
            Label30.Text = ""
            TextBox11.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox11.Text, EmpCodigo)
            If TextBox11.Tag = 0 Then
                Mensajes("Codigo no existe...Verifique!!!")
                Label30.Text = ""
                TextBox11.Focus()
            Else
                Label30.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox11.Text, EmpCodigo)
            End If
        End If

    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", " NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox11.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox11.Text = MdBuscador.Campo_numero_tablas
                Label30.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub


    Private Sub BuscarProductos()
        MdBuscador.Buscar_Tabla("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.CAMPO_CLAVE_TABLAS <> 0 Then
            TextBox9.Tag = Val(MdBuscador.CAMPO_CLAVE_TABLAS)
            TextBox9.Text = MdBuscador.CAMPO_NUMERO_TABLAS
            TextBox10.Text = MdBuscador.CAMPO_DESCRIPCION_TABLAS
        End If


    End Sub
    Private Sub Devolucion_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        HabilitarPaneles()
        Panel8.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        HabilitarPaneles()
        Panel8.Visible = False
        TextBox9.Focus()
    End Sub

    Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
        Try

            Dim grilla As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)
            Linea_6 = dgDsn.Item(hti.Row, 0)
            dgDsn.Select(hti.Row)
            'CARGAR DETALLE DE DSN
            CargarLineaDsn()

        Catch
        Finally
        End Try
    End Sub

    Private Sub CargarLineaDsn()
        'Cargar Detelle Seleccionado
        Panel8.Tag = detDsn.Rows(Linea_6 - 1)("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1)("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1)("ESN")

        TextBox21.Focus()
        EstadoDetalle6 = 2
    End Sub

    Private Sub pbAgregarDsn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
        CargarDsn()
    End Sub



    Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
        EliminarESN()
    End Sub
    Private Sub EliminarESN()
        If detDsn.Rows.Count = 0 Then
            TextBox21.Focus()
            Exit Sub
        End If
        If Not Linea_6 = 0 Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1)("ESN") & " "
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim dsCopiar As New DataSet
                Dim i As Integer
                i = Linea_6 - 1
                detDsn.Rows(i).Delete()
                EstadoDetalle6 = 0
                Linea_6 = 0
                For i = 0 To detDsn.Rows.Count - 1
                    If detDsn.Rows(i).RowState <> DataRowState.Deleted Then
                        detDsn.Rows(i)("Lin") = i + 1
                    End If
                Next
                If detDsn.Rows.Count = 0 Then
                    dgDsn.TableStyles.Clear()
                    dgDsn.DataSource = Nothing
                End If
                MakeStyleDSN()
                TextBox21.Text = ""
                TextBox21.Focus()
            Else
                EstadoDetalle6 = 2
            End If
            frm.Dispose()
        End If
    End Sub


End Class
End Namespace
