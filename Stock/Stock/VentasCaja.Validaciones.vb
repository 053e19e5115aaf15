Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports CrystalDecisions.Windows.Forms
Imports stock.EsquemasFacturacionElectronica

Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form
#Region "TextBox"
    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        If Me.cmdGrabar.Enabled = True Then
            TextBox2.Text = TextBox2.Text.ToUpper
            Label19.Text = ""
            If TextBox2.Text <> "" Then
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                If sentFuncion.ExecuteScalar($"SELECT ISNULL(FAC_URL,'' )FAC_URL FROM CONFIGURACIONDE  WHERE CODEMPRESA= {EmpCodigo} ") <> "" Then
                    Dim wsf As New FacturacionElectronica.Ws
                    wsf._consultaruc(TextBox2, cmdGrabar, WinPopup1, 0)
                End If
                Dim credito As Integer = sentFuncion.Descripcion_Tabla("CLIENTE_CREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                If credito = 0 And (TextBox3.Text = "FCRE" Or TextBox3.Text = "RCRE") Then
                    Mensaje("Cliente no puede facturar a Credito...Verifique!!!")
                    TextBox2.Focus()
                End If
                If TextBox2.Tag = 0 Then
                    Dim MsgBox As New frmMensaje
                    MsgBox.lblMensaje.Text = "Codigo no existe. ¿Desea ingresar nuevo Cliente?"
                    MsgBox.ShowDialog()
                    If MsgBox.DialogResult = Windows.Forms.DialogResult.Yes Then
                        CargarCliente()
                    Else
                        TextBox2.Focus()
                    End If
                    MsgBox.Dispose()
                Else
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    LimiteCredito = sentFuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If Me.cmdGrabar.Text = "&Grabar" Then
                        TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        TextBox7.Text = ""
                        Label29.Text = ""
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()
                        Else
                            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        End If
                    Else
                        TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()
                        Else
                            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        End If
                    End If
                    TextBox20.Text = ""
                    Label36.Text = ""
                    TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If TextBox20.Tag = 0 Then
                        Mensaje("El Cliente no posee una Ruta de Distribucion registrada")
                    Else
                        TextBox20.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox20.Tag, EmpCodigo)
                        Label36.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                    End If
                    minimafecha = ""
                    saldocliente()

                    Dim soloCredito As Short = sentFuncion.Validar_Tabla("MODALIDADPAGO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
                    Dim ticket As Short = sentFuncion.Validar_Tabla("FTICKET", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
                    If soloCredito <> 0 And ticket <> 0 Or TextBox3.Text = "VTP" Then
                        Dim MsgBox As New frmMensaje
                        MsgBox.lblMensaje.Text = "Desea realizar la venta al contado?"
                        MsgBox.cmdSi.Select()
                        MsgBox.ShowDialog()
                        If MsgBox.DialogResult = Windows.Forms.DialogResult.Yes Then
                            TextBox13.Text = 0
                        Else
                            TextBox13.Text = 1
                            cmdCobro.Visible = False
                        End If
                        MsgBox.Dispose()
                    End If
                    If TextBox13.Text = 1 Then
                        If minimafecha <> "" Then
                        End If
                    End If
                End If
            Else
                Mensaje("Debe cargar un Cliente")
                TextBox2.Focus()
            End If
        End If
    End Sub
    Public Function ConvertirEnSecuenciaElectronica() As Boolean
        Dim fechaactual As Date = Now.ToShortDateString
        Dim mensajeComprobante As String = ""
        Dim codtimbra As Integer = 0

        numcompro = sentFuncion.ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & IpMaquina & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.VENTAS = 1 AND TC.ELECTRONICO = 1 AND TC.MODALIDADPAGO = 0")
        codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo)
        Dim caracterRemover As String = TextBox3.Text.Trim().Substring(0, 0)

        Dim dat As DataTable
        Dim valor2 As String
        If TextBox3.Text.Trim = "RCON" Then
            valor2 = "FCON"
            codtimbra = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", valor2, EmpCodigo)
        End If
        Dim valor3 As String
        If TextBox3.Text.Trim = "RCRE" Then
            valor3 = "FCRE"
            codtimbra = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", valor3, EmpCodigo)
        End If

        If codcompro = 0 Then
            Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
            Return False
        Else
            dat = sentdetpc.DsUltimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)
            For Each row As DataRow In dat.Rows
                numero = row("ULTIMO") + 1
                nomImpresora = row("IMPRESORA")
                rango2 = row("RANGO2")
                Timbrado = row("NROTIMBRADO")
                iniciovigencia = row("FECHAVALIDEZINICIO")
                nroserie = row("SERIE")
                If Val(numero) > Val(rango2) Then
                    MessageBox.Show("No posee números disponibles para facturar." & vbNewLine & "Comuníquese con su administrador.", "ATENCIÓN", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
                mensajeComprobante = Me.TextBox17.Text.Trim & IpMaquina & numero.PadLeft(7, "0")
            Next
            If mensajeComprobante <> "" Then
                Mensaje("Comprobante " & numcompro & " Nº " & mensajeComprobante & "")
            End If
            If mensajeComprobante = "" Then
                Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " para convertir a venta!!!")
                Return False
            End If
            If sentVentas.ActualizarNroVentaFE(EmpCodigo, UsuCodigo, TextBox2.Tag, CType(TextBox1.Text, Long), fechaactual, IpMaquina, CType(TextBox17.Tag, Integer), Me.TextBox17.Text.Trim, codcompro, codtimbra, Timbrado, iniciovigencia, nroserie) = 0 Then
                Mensaje("El registro no se ha actualizado, vuelva a intentarlo")
                Return False
            End If
        End If
        Return True
    End Function
    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox3.Text <> "" Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                If TextBox3.Text = "CON" Or TextBox3.Text = "CRE" Then
                    Dim myMsgBox As New frmMensaje
                    myMsgBox.lblMensaje.Text = "¿Desea realmente utilizar el comprobante " & TextBox3.Text.Trim & "?"
                    myMsgBox.TopMost = True
                    myMsgBox.ShowDialog()
                    If myMsgBox.DialogResult = Windows.Forms.DialogResult.Yes Then
                        numcompro = "CON"
                    Else
                        TextBox3.Text = ""
                        TextBox3.Focus()
                    End If
                    myMsgBox.Dispose()
                Else
                    If TextBox3.Text = "RCON" Or TextBox3.Text = "RCRE" Then
                        numcompro = "RCON"
                    Else
                        If TextBox3.Text = "FCON" Or TextBox3.Text = "FCRE" Then
                            numcompro = "FCON"
                        Else
                            numcompro = TextBox3.Text
                        End If
                    End If
                End If
                nombrereport = "impFacturaNuevoFormato2"
                If TextBox3.Text = "RCON" Or TextBox3.Text = "FCON" Or TextBox3.Text = "CON" Or TextBox3.Text = "CO1" Or TextBox3.Text = "BCO" Or TextBox3.Text = "CO01" Then
                    TextBox13.Text = 0
                End If
                If TextBox3.Text = "RCRE" Or TextBox3.Text = "FCRE" Or TextBox3.Text = "CRE" Or TextBox3.Text = "CR1" Or TextBox3.Text = "BCR" Or TextBox3.Text = "CR01" Then
                    TextBox13.Text = 1
                End If
                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo)
                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                TextBox35.Text = sentVentas.recuperarTimbrado(SucCodigo, codcompro, IpMaquina, EmpCodigo)
                nomImpresora = ""
                TextBox4.Text = ""
                Try
                    dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)
                    Dim tieneid As Boolean = False
                    Try
                        While dr.Read
                            numero = dr("ultimo") + 1
                            nomImpresora = dr("impresora")
                            rango2 = dr("rango2")
                            TextBox4.Text = ""
                            TextBox4.Text = numero
                            tieneid = True
                        End While
                        If tieneid = False Then
                            MessageBox.Show("No existe comprobante para IP " & IpMaquina)
                            TextBox3.Focus()
                            Exit Sub
                        End If
                        If Val(numero) > Val(rango2) Then
                            MessageBox.Show("No posee números disponibles para facturar." & vbNewLine & "Comuníquese con su administrador.", "ATENCIÓN", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            TextBox3.Focus()
                            Exit Sub
                        End If
                    Catch
                        If Val(numero) > Val(rango2) Then
                            MessageBox.Show("No posee números disponibles para facturar." & vbNewLine & "Comuníquese con su administrador.", "ATENCIÓN", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            TextBox3.Focus()
                            Exit Sub
                        End If
                    Finally
                        dr.Close()
                    End Try
                Catch
                    TextBox4.Text = ""
                End Try
                If TextBox4.Text <> "" Then TextBox4.Text = Me.TextBox17.Text.Trim & IpMaquina & TextBox4.Text.PadLeft(7, "0")

                If TextBox4.Text = "" Then
                    Mensaje("Debe crear el tipo de comprobante " & numcompro & " en la Maquina " & IpMaquina & " !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
                If Me.cmdGrabar.Text = "&Grabar" Then
                    If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) = False Then
                        Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox3.Focus()
                    End If
                    If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TextBox3.Tag, UsuCodigo, 1) = False Then
                        Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox3.Focus()
                    End If
                End If

            End If
        Else
            Mensaje("No existe tipo de comprobante")
            TextBox3.Focus()
        End If

    End Sub
    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim CodVenta, codcomprobante As Int64

        Dim fechaVenta As String
        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    codcomprobante = TextBox3.Tag
                    CodVenta = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text.Trim, EmpCodigo & " AND FECHAVENTA <> '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codcomprobante & " ")
                    If CodVenta <> 0 Then
                        fechaVenta = sentFuncion.Descripcion_Tabla("convert(varchar(10), FECHAVENTA, 103)", "VENTAS", "CODVENTA", CodVenta, EmpCodigo)
                        If MessageBox.Show("Ya existe el número de Comprobante " & TextBox4.Text.Trim & " en fecha " & fechaVenta.Trim & ", desea continuar?", "ATENCIÓN", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                            TextBox3.Focus()
                            Exit Sub
                        End If
                    End If
                    CodVenta = 0
                    CodVenta = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text.Trim, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codcomprobante & " ")

                    If CodVenta = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If Me.cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = CodVenta
                            If Me.cmdGrabar.Enabled Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If
                            HabilitarBotones()
                            AsignarDataBindsBuscar(TextBox1.Text)
                            CargarDatos = True
                            CargarDetalle()
                            saldocliente()
                        End If

                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        Else
            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                codcomprobante = TextBox3.Tag
                Dim CodVentaporNumero As Int64
                TextBox4.Text = TextBox4.Text.ToUpper
                CodVentaporNumero = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codcomprobante & " ")
                TextBox1.Text = CodVentaporNumero
                If CodVentaporNumero = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()
                    saldocliente()
                End If
            End If
        End If

    End Sub
    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Me.cmdGrabar.Enabled = True Then
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
            Else
                Dim moneda As String = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo)
                Label21.Text = moneda
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If
    End Sub
    Private Sub TextBox20_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        If Me.cmdGrabar.Enabled = True Then
            Label36.Text = ""
            TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
            If TextBox20.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox20.Focus()
            Else
                Dim Ruta As String = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                Label36.Text = Ruta
            End If
        End If
    End Sub
#End Region
#Region "Funciones"
    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim tablahija As New DataSet
            tablahija = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", tablahija, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", tablahija, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", tablahija, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag

            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try
    End Sub
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text.Trim, EmpCodigo)
            codmoneda = TextBox6.Tag

            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub
#End Region
End Class
End Namespace
