Imports Funcion
Imports System.Data.SqlClient
Imports System.Math
Imports System.Net.Mail
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports


Namespace Stock
Partial Public Class Tintometriconofake
    Inherits System.Windows.Forms.Form

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case Else

                'Si el carácter no esta en la lista de permitidos,
                If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                    'lo asignamos a Nada, para que no sea aceptado.
                    KeyAscii = 0

                Else
                    If KeyAscii = 13 Then
                        txtFocus.Text = "linea"
                        txtFocus.Focus()
                    End If
                End If
        End Select
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case Else

                'Si el carácter no esta en la lista de permitidos,
                If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                    'lo asignamos a Nada, para que no sea aceptado.
                    KeyAscii = 0

                Else
                    If KeyAscii = 13 Then
                        If TxtMoneda4.Text <> "" Then
                            TxtMoneda6.Text = (TxtMoneda3.Text * TxtMoneda4.Text)
                        End If
                    End If
                End If
        End Select
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Public Sub MoverLinea(ByVal ctrl As Object, ByVal Mostrar As Boolean)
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
        Linea1.SetBounds(ctrl.Location.X - 2, ctrl.Location.Y - 25, 3, 45)
        Linea2.SetBounds(ctrl.Location.X - 2, ctrl.Location.Y + 19, ctrl.Width + 4, 3)
        Linea3.SetBounds(ctrl.Location.X + ctrl.Width - 1, ctrl.Location.Y - 2, 3, ctrl.Height + 2)
        Linea4.SetBounds(ctrl.Location.X + ctrl.Width - 16, ctrl.Location.Y - 2, 15, 3)
        Linea5.SetBounds(ctrl.Location.X + ctrl.Width - 18, ctrl.Location.Y - 25, 3, 25)
        Linea6.SetBounds(ctrl.Location.X - 2, ctrl.Location.Y - 25, ctrl.Width - 16, 3)

    End Sub
    Public Sub HabilitarCliente(ByVal _estado As Boolean)
    End Sub

    Public Sub CargarCliente()

        Dim _frmCliente As ClienteMostrador2
        _frmCliente = New ClienteMostrador2
        Dim funcion As Funcion.Funcion
        funcion = New Funcion.Funcion
        Campo_clave_tablas = 0
        _frmCliente.TextBox2.Text = TextBox4.Text
        _frmCliente.TextBox4.Focus()
        _frmCliente.ShowDialog()
        Dim e2 As System.EventArgs
        If _frmCliente.DialogResult = System.Windows.Forms.DialogResult.OK Then

            TextBox4.Text = ""
            TextBox4.Text = _frmCliente.TextBox2.Text
            TextBox4_Validated(Me, e2)
        Else
            TextBox4.Text = "" : TextBox4.Focus()
        End If
        _frmCliente.Dispose()
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim _frmMensaje As frmMensaje

        If cmdGrabar.Enabled = True Then
            TextBox4.Text = TextBox4.Text.ToUpper
            Dim _frm As New frmMensaje




            If TextBox4.Text <> "" Then
                TextBox4.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                If TextBox4.Tag = 0 Then
                    Dim _frm3 As New frmMensaje
                    _frm3.lblMensaje.Text = "Codigo no existe. ¿Desea ingresar nuevo Cliente?"
                    _frm3.ShowDialog()
                    If _frm3.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                        CargarCliente()
                    Else
                        TextBox4.Focus()
                    End If
                    _frm3.Dispose()
                    _frm.Dispose()
                    Exit Sub
                Else

                    Label11.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo)
                    tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                    listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                    LimiteCredito = sentFuncion.TraeImporte("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo)
                    diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                    ClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")

                    SaldoCtaCte = sentFuncion.ExecuteScalar("SELECT isnull(SUM(SALDOCUOTA), 0) AS [CTA CTE] FROM FACTURACOBRAR WHERE CODVENTA IN (SELECT CODVENTA FROM VENTAS WHERE CODCLIENTE = " & TextBox4.Tag & " )")

                    clientecredito = sentFuncion.Validar_Tabla("ISNULL(CLIENTECREDITO,0)", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                    bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                    '//Obtengo el codigo de identidicador
                    codIdentidicador = sentFuncion.ExecuteScalar("SELECT ISNULL(CODIDENTIFICACION, 0) AS CODIDENTIFICACION FROM CLIENTES WHERE CODCLIENTE = " & TextBox4.Tag & " ")


                    'Validar formato del RUC o el numero de Documento CONSULTA EN SET
                    Ruc = sentFuncion.ExecuteScalar("SELECT ISNULL(C.RUC, 0) AS RUC FROM  CLIENTES C WHERE C.CODCLIENTE = " & TextBox4.Tag & " ")



                    If TextBox4.Text <> "001" Then
                        Dim phone As String = ""
                        Dim email1 As String = ""
                        Dim email2 As String = ""
                        Dim email3 As String = ""
                        Dim FacturacionElectronica As New FacturacionElectronica.Ws
                        FacturacionElectronica._consultaruc(TextBox4, cmdGrabar, WinPopup1, 0)
                        phone = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(TELEFONO),'')", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo)
                        email1 = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(EMAIL),'')", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo)
                        email2 = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(EMAIL2),'')", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo)
                        email3 = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(EMAILSET),'')", "CLIENTES", "CODCLIENTE", TextBox4.Tag, EmpCodigo)


                        If phone = "" Or phone = "0" Or phone.Length < 6 Then
                            MsgBox("El cliente no tiene registrado celular", MsgBoxStyle.Information, "Solicite Teléfono o Celular")
                            CargarCliente()
                            _frm.Dispose()
                            Exit Sub
                        End If

                        If email1 = "" Then
                            If email2 = "" And email3 = "" Then
                                MsgBox("El cliente no tiene CORREO", MsgBoxStyle.Information, "Solicite Correo Electroncio")
                                CargarCliente()
                                _frm.Dispose()
                                Exit Sub
                            End If
                        End If
                    End If

                    If bloqueado = 1 And Label33.Text = "CREDITO" Then
                        MsgBox("Este cliente no puede facturar credito", MsgBoxStyle.Information, "Cliente bloqueado")
                        TextBox16.Focus()
                    End If
                    If clientecredito = 0 And Label33.Text = "CREDITO" Then
                        MsgBox("Este cliente no es cliente a credito", MsgBoxStyle.Information, "Cliente a credito")
                        TextBox16.Focus()
                    End If

                    'ruta
                    TextBox27.Text = ""
                    Label52.Text = ""
                    TextBox27.Tag = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo, "")
                    If TextBox27.Tag = 0 Then
                        Mensaje("El Cliente no posee una Ruta de Distribucion registrada")
                    Else
                        TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox27.Tag, EmpCodigo)
                        Label52.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox27.Text, EmpCodigo)
                    End If

                    'lista de precio
                    TextBox17.Tag = listaprecio
                    TextBox17.Text = ""
                    Label34.Text = ""
                    If TextBox17.Tag = 0 Then
                        Mensaje("El Cliente no posee una lista de precio registrada...Verifique!!!")
                        TextBox17.Focus()

                    Else
                        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                        Label34.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                    End If

                    saldocliente()
                    TextBox6.Text = "3"
                End If
            Else
                Mensaje("Debe cargar un Cliente")
                TextBox4.Focus()
                _frm.Dispose()
                Exit Sub
            End If
            _frm.Dispose()
        End If


        TxtMoneda32.Text = SaldoCtaCte
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        If cmdGrabar.Enabled = False Then Exit Sub
        _frmMensaje = New frmMensaje
        _frmMensaje.lblMensaje.Text = "Esta factura sera credito?"
        _frmMensaje.ShowDialog()
        If _frmMensaje.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            RadioButton2.Checked = True
            If bloqueado = 1 Then
                MsgBox("Este cliente no puede facturar credito", MsgBoxStyle.Information, "Cliente bloqueado")
                TextBox4.Focus()
            Else
                If clientecredito = 0 Then
                    MsgBox("Este cliente no es cliente a credito", MsgBoxStyle.Information, "Cliente a credito")
                    TextBox4.Focus()
                Else
                    TextBox16.Text = "002"
                    TextBox16_Validated(Nothing, Nothing)
                    TextBox15.Focus()

                End If
            End If

        Else
            RadioButton1.Checked = True
            TextBox27.Text = "001"
            TextBox27_Validated(Nothing, Nothing)
            TextBox28.Text = "EFE"
            Label56.Text = "EFECTIVO"

        End If
        _frmMensaje.Dispose()
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim var_temp As String
        var_temp = funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label14, "CODPREPARADOR", "PREPARADOR", "DESPREPARADOR", "NUMPREPARADOR", EmpCodigo)
        Mensaje(var_temp)

    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim vartemp As String
        vartemp = funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label15, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo)
        Mensaje(vartemp)
    End Sub
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click

        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub


    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    'AGREGAR NUEVO DETALLE
    Public Sub agregarDetalle()
        'Supera el click en siguiente linea del detalle


        'los campos tienen que estar en este orden para que se cargen en sus respectivas posiciones 
        If detVentas.Rows.Count < 9 Then


            '*****************************************************************
            'Cargar Columnas
            'Columna 0: Secuencia
            'Columna 1: Codigo Interno
            'Columna 2: Descripcion
            'Columna 3: Cantidad
            'Columna 4: Precio
            'Columna 5: Aplica iva
            'Columna 6: Precio if "A"
            'Columna 7: IVA
            'Columna 8: IVA Monto
            'Columna 9: Imponible
            'Columna 10: Total
            'Columna 11: Costo
            'Columna 12: Codigo Lista
            'Columna 13: Codigo Producto
            'Columna 14: Codigo Concepto

            Dim code, medidaID As Integer

            Carga_base_medida_marca()
            medidaID = SentTintometrico.ObtenerCodigoMedida(medida)


            TextBox7.Text = TextBox1.Text.Trim
            TextBox8.Text = TextBox3.Text.Trim

            TextBox10.Tag = base
            TextBox11.Tag = medidaID
            TextBox12.Tag = code

            TxtMoneda4.Text = TxtMoneda5.Text
            TxtMoneda3.Text = TxtMoneda1.Text
            TxtMoneda6.Text = (TxtMoneda3.Text * TxtMoneda4.Text)
            TxtMoneda6.TextoSQL(TxtMoneda6.Text)

            total = total + TxtMoneda6.Text
            TxtMoneda7.Text = total
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)


            Verificar_datos_tintometrico()

            MakeDataSet(0)                      '//Make a DataTable and DataSet
            MakeDataStyle()

            dgDetalle.DataSource = myDataSet.Tables("detVentas")
            If detVentas.Rows.Count = 0 Then
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            Limpiar_detalle()
            'Recupera la ultima fila
            If detVentas.Rows.Count > 0 Then    'Solo si hay filas
                ultimaLinea = detVentas.Rows.Count - 1
            End If
            Dim tocell As New DataGridCell(ultimaLinea, 0)    '// ir ultima fila columna 0

            dgDetalle.CurrentCell = tocell
        Else
            Mensaje("ATENCION: Supero la Carga Maxima.")
            cmdGrabar.Enabled = True
            Limpiar_cabecera()
        End If

    End Sub



    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese Código de Color")
            TextBox1.Focus()
        Else

            If TextBox3.Text.Trim = "" Then
                Mensaje("Ingrese Observación")
                TextBox3.Focus()
            Else

                If TxtMoneda5.Text.Trim = "" Then
                    Mensaje("Ingrese Cantidad")
                    TxtMoneda5.Focus()

                Else
                    If TxtMoneda1.Text.Trim = "" Then
                        Mensaje("Ingrese Monto")
                        TxtMoneda1.Focus()
                    Else

                        If TextBox4.Text.Trim = "" Then
                            Mensaje("Ingrese Código de Cliente")
                            TextBox4.Focus()
                        Else

                            If TextBox6.Text.Trim = "" Then
                                Mensaje("Ingrese Preparador")
                                TextBox6.Focus()
                            Else


                                If TextBox19.Text.Trim = "" Then
                                    Mensaje("Ingrese Producto para la facturación")
                                    TextBox19.Focus()
                                Else


                                    If txtFocus.Text = "agregarNuevoDetalle()" Then
                                        agregarNuevoDetalle()
                                    End If

                                    If txtFocus.Text = "linea" Then
                                        txtFocus.Text = "agregarNuevoDetalle()"
                                        agregarDetalle()
                                    End If

                                    If txtFocus.Text = "nolimpiar" Then
                                        'MODIFICAR TODAS LAS LINEAS
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub


    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim gridP As System.Windows.Forms.DataGrid
        Dim myResultPNT As System.Windows.Forms.DataGrid.HitTestInfo
        Try
            gridP = CType(sender, System.Windows.Forms.DataGrid)
            myResultPNT = gridP.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(myResultPNT.Row, 0)
            dgDetalle.Select(myResultPNT.Row)
            CargarLinea()
            TextBox4.ReadOnly = True
            TextBox6.ReadOnly = True
            TxtMoneda2.ReadOnly = True


        Catch


        Finally
            If TextBox7.Enabled = False Then

            Else
                TextBox7.Focus()
            End If

        End Try
    End Sub

    Private Sub txtFocus_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.TextChanged
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
    End Sub


    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub dgDetalle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.GotFocus
    End Sub

    Private Sub TextBox2_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
End Namespace
