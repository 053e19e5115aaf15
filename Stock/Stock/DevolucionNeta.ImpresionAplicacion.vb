Option Compare Text

Imports System.IO
Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Xml
Imports SentPC.MdBuscador
Imports Emailer.ModuloEmailer
Imports SentFacturaAPagar.FacturaAPagar
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Font
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Button
Imports System.Runtime.Remoting.Messaging
Imports SentInformes
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.LinkLabel
Imports TxtMoneda.TxtMoneda
Imports System.Configuration
Imports sentDevolucion.SentDevolucion

Namespace stock
Partial Public Class DevolucionNeta
    Inherits System.Windows.Forms.Form

    'Grabar los colores seleccionados al cerrar la ventana...
    Private Sub Devolucion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim objAssembly As System.Reflection.Assembly
        objAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strPath As String = objAssembly.Location
        With strPath
            strPath = Path.GetDirectoryName(strPath)
        End With
        Dim ObjInfo As FileInfo = New FileInfo(strPath & "\ElriVo.xml")
        Dim objConfiguration As New XmlDocument
        objConfiguration.Load(ObjInfo.FullName)
        Dim ObjNode As XmlNode
        For Each ObjNode In objConfiguration.Item("configuration").Item("Usuario")
            If ObjNode.Name = "add" Then
                If ObjNode.Attributes.GetNamedItem("key").Value = "Devolucion" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Dim Maximizar As String = "1"
                        ObjNode.Attributes.GetNamedItem("value").Value = Maximizar
                    Else
                        Dim Maximizar As String = "0"
                        ObjNode.Attributes.GetNamedItem("value").Value = Maximizar
                    End If
                End If

                If ObjNode.Attributes.GetNamedItem("key").Value = "DevolucionColor1" Then
                    ObjNode.Attributes.GetNamedItem("value").Value = Color1
                End If

                If ObjNode.Attributes.GetNamedItem("key").Value = "DevolucionColor2" Then
                    ObjNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        objConfiguration.Save(ObjInfo.FullName)
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    Sub BuscarXNumero()
        Buscar_Tabla_Ultimo("DEVOLUCION", "NUMDEVOLUCION", "CODDEVOLUCION", "CONVERT(VARCHAR(10), FECHADEVOLUCION, 103)", "Devolución")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            CargarDatos = True
            CargarDetalle()
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        If encontro = 1 And IgnorarValidacionesPorModulo = False Then
            Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
            If cantidad > canventa Then
                Mensaje("La cantidad ingresada es mayor al saldo")
                TxtMoneda3.Focus()
                Exit Sub
            Else
                If cantidad = 0 Then
                    Mensaje("si desea devolver este producto debe especificar la cantidad")
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
            End If
            Dim existepedidoventa As String = Nothing

        End If
    End Sub
    Private Sub ImprimirComprobante()

        Dim objfrmMensaje As frmMensaje = New frmMensaje
        objfrmMensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
        objfrmMensaje.ShowDialog()
        If objfrmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                Exit Sub
            End If
            sino = ""
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            PrintReport(nomImpresora)
        End If
        objfrmMensaje.Dispose()
    End Sub
    Private Sub ImprimirComprobante2()
        Dim objfrmMensaje As New frmMensaje
        objfrmMensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
        objfrmMensaje.ShowDialog()
        If objfrmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            nomImpresora = ""
            nomImpresora2 = ""
            traerimpresora()
            If nomImpresora = "" Or nomImpresora2 = "" Then
                Try
                    dr = sentdetpc.Ultimo(Me.TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr("impresora")
                            nomImpresora2 = dr("impresora2")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
            End If
            sino = ""
            traerdatosempresa()
            Me.ImpDevolucionAUT(nomImpresora, nomImpresora2)
        End If
        objfrmMensaje.Dispose()
    End Sub
    Private Sub traerimpresora()
        Dim tipoComopra As Integer
        tipoComopra = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox3.Text, EmpCodigo)
        Try
            dr = sentdetpc.Ultimo(tipoComopra, IpMaquina, EmpCodigo, SucCodigo)
            Try
                While dr.Read
                    nomImpresora = dr("impresora")
                    nomImpresora2 = dr("impresora2")
                End While
            Catch ex As Exception
            Finally
                dr.Close()
            End Try
        Catch ex As Exception
        End Try
    End Sub
    Private Sub prueba()
    End Sub
    Function ImpDevolucion() As DataSet
        Dim reporte As String
        Dim sistema As New Funcion.Sistema
        Dim sent As New SentInformes.Informes
        Dim reporte2 As New VerInformes

        reporte = sistema.AppPath()

        Try
            Dim a As String = reporte.Substring(reporte.Length - 3, 3)
            If a = "bin" Then reporte = reporte.Substring(0, reporte.Length - 4)
        Finally

        End Try
        reporte = reporte & "\DsBalance.xsd"

        Return sent.ImpDevolucionNvoFormato(reporte, EmpCodigo, EmpDescripcion, TextBox11.Tag, SucDescripcion, Val(TextBox1.Text), candecimales, sino, TextBox8.Text.Trim, TextBox7.Text.Trim)
    End Function
    Function ImpDevolucionAUT(ByVal nomImpresora As String, ByVal nomImpresora2 As String) As DataSet
        Dim reporte As String
        Dim sistema As New Funcion.Sistema
        Dim sent As New SentInformes.Informes
        Dim i As Integer = 1
        Dim x As Integer = 1

        Do
            reporte = sistema.AppPath()
            Try
                Dim a As String = reporte.Substring(reporte.Length - 3, 3)
                If a = "bin" Then reporte = reporte.Substring(0, reporte.Length - 4)
            Finally
            End Try
            Dim crystal As ReportDocument


            reporte = reporte & "\DsBalance.xsd"

            If PCElectronico = False Then
                crystal = New impNotaCreditoAutoimpresor()
                crystal.SetDataSource(sent.ImpDevolucionNvoFormatoAUT(reporte, EmpCodigo, EmpDescripcion, TextBox11.Tag, SucDescripcion, Val(TextBox1.Text), candecimales, sino, TextBox8.Text.Trim, TextBox7.Text.Trim, Timbrado, HabTimbrado, iniciovigencia, finvigencia, x, 0))
            Else
                crystal = New impNotaCreditoElectronico()
                crystal.SetDataSource(sent.ImpDevolucionNvoFormatoAUT_2022(reporte, EmpCodigo, EmpDescripcion, TextBox11.Tag, SucDescripcion, Val(TextBox1.Text), candecimales, sino, TextBox8.Text.Trim, TextBox7.Text.Trim, Timbrado, HabTimbrado, iniciovigencia, finvigencia, x, 0))
            End If


            crystal.PrintOptions.PrinterName = nomImpresora
            crystal.PrintToPrinter(1, False, 0, 0)
            crystal.Close()
            crystal.Dispose()
            x = x + 1
        Loop Until x > 3


    End Function


    Function ImpEntrega() As DataSet
        Dim reporte As String
        Dim sistema As New Funcion.Sistema
        Dim sent As New SentInformes.Informes
        Dim reporte2 As New VerInformes

        reporte = sistema.AppPath()

        Try
            Dim a As String = reporte.Substring(reporte.Length - 3, 3)
            If a = "bin" Then reporte = reporte.Substring(0, reporte.Length - 4)
        Finally

        End Try
        reporte = reporte & "\DsBalance.xsd"
        Return sent.ConstanciaProductoPendiente(reporte, EmpCodigo, EmpDescripcion, SucCodigo, candecimales, SucDescripcion, Val(TextBox1.Text), TextBox3.Text.Trim, TextBox4.Text.Trim, canpendiente)
    End Function
    Private Sub confirmarImpresiondescuento()
        Dim frm As New frmMensajeImprimeDesc
        sino = ""
        frm.TextBox19.Focus()
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub

    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub
    Function Aplicacion() As Boolean
        Dim importeAplicar As Decimal = TxtMoneda12.Text * TxtMoneda1.Text
        Dim codcomprobante As Long
        codcomprobante = TextBox3.Tag
        Dim bConsulta As Integer
        bConsulta = sentFuncion.Validar_Tabla("CODCOBRANZA", "COBRANZAS", "NUMCOMPROBANTE", TextBox4.Text, EmpCodigo.ToString & " AND FECHACOBRO = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codcomprobante & " ")
        Using objfrmMensaje As frmMensaje = New frmMensaje
        objfrmMensaje.lblMensaje.Text = "Aplicará esta devolución en Cuenta Corriente"
        objfrmMensaje.ShowDialog()
        If objfrmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            If bConsulta > 0 Then
                Mensaje("Esta Nota de Crédito ya fue aplicada en Créditos. Verifique .. !!!!!")
            Else
                Dim importe As Decimal
                importe = CDec(TxtMoneda12.Text)
                If aplicaCuentaCorriente(importe) = True Then
                    Mensaje("La Devolución se ha aplicado correctamente!")
                    Return True
                Else
                    Mensaje("Ha ocurrido un error al aplicar la Devolución!")
                    Return False
                End If
            End If
        Else
            objfrmMensaje.Dispose()
            Return True
        End If
        End Using
    End Function
    Function aplicaCuentaCorriente(ByVal importe As Decimal) As Boolean
        Dim objcobrocliente As New CobroCliente
        objcobrocliente.Texto()
        objcobrocliente.Nuevo()
        objcobrocliente.TextBox2.Text = TextBox11.Text
        objcobrocliente.TextBox2.Tag = TextBox11.Tag
        objcobrocliente.Label9.Text = Label30.Text
        objcobrocliente.TextBox3.Text = TextBox2.Text
        objcobrocliente.TextBox3.Tag = TextBox2.Tag
        objcobrocliente.Label10.Text = Label19.Text
        objcobrocliente.TextBox4.Text = TextBox3.Text
        objcobrocliente.TextBox4.Tag = TextBox3.Tag
        objcobrocliente.Label11.Text = Label20.Text
        objcobrocliente.TextBox5.Text = TextBox4.Text 'Nro Recibo
        objcobrocliente.TextBox9.Text = TextBox5.Text 'FECHA COBRO
        objcobrocliente.TextBox30.Text = TextBox5.Text 'vencimiento
        objcobrocliente.TextBox6.Text = TextBox6.Text
        objcobrocliente.TextBox6.Tag = TextBox6.Tag
        objcobrocliente.Label12.Text = Label21.Text
        Dim importeGs As Decimal
        Dim importeRs As Decimal
        importeGs = CDec(TxtMoneda1.Text)
        importeRs = CDec(TxtMoneda2.Text)
        objcobrocliente.TxtMoneda25.TextoSQL(importeGs)
        objcobrocliente.TxtMoneda26.TextoSQL(importeRs)
        objcobrocliente.TxtMoneda1.Text = importe
        objcobrocliente.TxtMoneda3.Text = importe
        objcobrocliente.TxtMoneda1.TextoSQL(objcobrocliente.TxtMoneda1.Text)
        objcobrocliente.TxtMoneda3.TextoSQL(objcobrocliente.TxtMoneda3.Text)

        objcobrocliente.TextBox51.Text = "NC"
        objcobrocliente.TextBox24.Text = ""
        objcobrocliente.TextBox51.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objcobrocliente.TextBox51.Text, EmpCodigo)
        If objcobrocliente.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            objcobrocliente.TextBox51.Focus()
        Else
            objcobrocliente.TextBox24.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objcobrocliente.TextBox51.Text, EmpCodigo)
        End If

        objcobrocliente.TextBox50.Text = TextBox6.Text 'TC
        objcobrocliente.TextBox50.Tag = TextBox6.Tag 'TC

        objcobrocliente.TextBox25.Text = Label21.Text
        objcobrocliente.TxtMoneda5.Text = TxtMoneda1.Text
        objcobrocliente.TxtMoneda6.Text = TxtMoneda2.Text
        objcobrocliente.TxtMoneda4.Text = importe
        objcobrocliente.TextBox10.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
        objcobrocliente.TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", objcobrocliente.TextBox10.Tag, EmpCodigo)
        objcobrocliente.Label16.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", objcobrocliente.TextBox10.Text, EmpCodigo)


        objcobrocliente.TextBox26.Visible = True
        objcobrocliente.TextBox27.Visible = True
        objcobrocliente.TextBox28.Visible = True
        objcobrocliente.TextBox26.Text = TextBox3.Text
        objcobrocliente.TextBox26.Tag = TextBox3.Tag
        objcobrocliente.TextBox27.Text = Label20.Text
        objcobrocliente.TextBox28.Text = TextBox4.Text
        objcobrocliente.cargaFormaPago()

        objcobrocliente.ShowDialog() 'SE EJECUTA EL COBROCLIENTE
        If Val(objcobrocliente.TextBox1.Text) > 0 Then 'GRABO EL COBROCLIENTE
            objcobrocliente.Dispose()
            Return True
        Else
            objcobrocliente.Dispose()
            Return False
        End If
    End Function
    Function aplicaCuentaCorrienteAFacturaEspecificada(ByVal importe As Decimal) As Boolean
        Dim objcobrocliente As New CobroAutomaticoCliente
        objcobrocliente.Texto()
        objcobrocliente.Nuevo()
        objcobrocliente.TextBox2.Text = TextBox11.Text
        objcobrocliente.TextBox2.Tag = TextBox11.Tag
        objcobrocliente.Label9.Text = Label30.Text
        objcobrocliente.TextBox3.Text = TextBox2.Text
        objcobrocliente.TextBox3.Tag = TextBox2.Tag
        objcobrocliente.Label10.Text = Label19.Text
        objcobrocliente.TextBox4.Text = TextBox3.Text
        objcobrocliente.TextBox4.Tag = TextBox3.Tag
        objcobrocliente.Label11.Text = Label20.Text
        objcobrocliente.TextBox5.Text = TextBox4.Text 'Nro Recibo
        objcobrocliente.TextBox9.Text = TextBox5.Text 'FECHA COBRO
        objcobrocliente.TextBox30.Text = TextBox5.Text 'vencimiento
        objcobrocliente.TextBox6.Text = TextBox6.Text
        objcobrocliente.TextBox6.Tag = TextBox6.Tag
        objcobrocliente.Label12.Text = Label21.Text
        Dim importeGs As Decimal
        Dim importeRs As Decimal
        importeGs = CDec(TxtMoneda1.Text)
        importeRs = CDec(TxtMoneda2.Text)
        objcobrocliente.TxtMoneda25.TextoSQL(importeGs)
        objcobrocliente.TxtMoneda26.TextoSQL(importeRs)
        objcobrocliente.TxtMoneda1.Text = importe
        objcobrocliente.TxtMoneda3.Text = importe
        objcobrocliente.TxtMoneda1.TextoSQL(objcobrocliente.TxtMoneda1.Text)
        objcobrocliente.TxtMoneda3.TextoSQL(objcobrocliente.TxtMoneda3.Text)

        objcobrocliente.TextBox51.Text = "NC"
        objcobrocliente.TextBox24.Text = ""
        objcobrocliente.TextBox51.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objcobrocliente.TextBox51.Text, EmpCodigo)
        If objcobrocliente.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            objcobrocliente.TextBox51.Focus()
        Else
            objcobrocliente.TextBox24.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objcobrocliente.TextBox51.Text, EmpCodigo)
        End If

        objcobrocliente.TextBox50.Text = TextBox6.Text 'TC
        objcobrocliente.TextBox50.Tag = TextBox6.Tag 'TC

        objcobrocliente.TextBox25.Text = Label21.Text
        objcobrocliente.TxtMoneda5.Text = TxtMoneda1.Text
        objcobrocliente.TxtMoneda6.Text = TxtMoneda2.Text
        objcobrocliente.TxtMoneda4.Text = importe
        objcobrocliente.TextBox10.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
        objcobrocliente.TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", objcobrocliente.TextBox10.Tag, EmpCodigo)
        objcobrocliente.Label16.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", objcobrocliente.TextBox10.Text, EmpCodigo)


        objcobrocliente.TextBox26.Visible = True
        objcobrocliente.TextBox27.Visible = True
        objcobrocliente.TextBox28.Visible = True
        objcobrocliente.TextBox26.Text = TextBox3.Text
        objcobrocliente.TextBox26.Tag = TextBox3.Tag
        objcobrocliente.TextBox27.Text = Label20.Text
        objcobrocliente.TextBox28.Text = TextBox4.Text
        objcobrocliente.cargaFormaPago()
        objcobrocliente.TextBox1.Tag = existeVenta
        objcobrocliente.cargaFacturasAplicadas()
        objcobrocliente.Grabar()
        If Val(objcobrocliente.TextBox1.Text) > 0 Then 'GRABO EL COBROCLIENTE
            Return True
        Else
            Return False
        End If
    End Function
    Function aplicaAutomatico(ByVal importe As Decimal) As Boolean
        Dim objcobroautomatico As New CobroAutomaticoCliente
        objcobroautomatico.Texto()
        objcobroautomatico.Nuevo()
        objcobroautomatico.TextBox2.Text = TextBox11.Text
        objcobroautomatico.TextBox2.Tag = TextBox11.Tag
        objcobroautomatico.Label9.Text = Label30.Text
        objcobroautomatico.TextBox3.Text = TextBox2.Text
        objcobroautomatico.TextBox3.Tag = TextBox2.Tag
        objcobroautomatico.Label10.Text = Label19.Text
        objcobroautomatico.TextBox4.Text = TextBox3.Text
        objcobroautomatico.TextBox4.Tag = TextBox3.Tag
        objcobroautomatico.Label11.Text = Label20.Text
        objcobroautomatico.TextBox5.Text = TextBox4.Text 'Nro Recibo
        objcobroautomatico.TextBox9.Text = TextBox5.Text 'FECHA COBRO
        objcobroautomatico.TextBox30.Text = TextBox5.Text 'vencimiento
        objcobroautomatico.TextBox6.Text = TextBox6.Text
        objcobroautomatico.TextBox6.Tag = TextBox6.Tag
        objcobroautomatico.Label12.Text = Label21.Text
        Dim importeGs As Decimal
        Dim importeRs As Decimal
        importeGs = CDec(TxtMoneda1.Text)
        importeRs = CDec(TxtMoneda2.Text)
        objcobroautomatico.TxtMoneda25.TextoSQL(importeGs)
        objcobroautomatico.TxtMoneda26.TextoSQL(importeRs)
        objcobroautomatico.TxtMoneda1.Text = importe
        objcobroautomatico.TxtMoneda3.Text = importe
        objcobroautomatico.TxtMoneda1.TextoSQL(objcobroautomatico.TxtMoneda1.Text)
        objcobroautomatico.TxtMoneda3.TextoSQL(objcobroautomatico.TxtMoneda3.Text)

        objcobroautomatico.TextBox51.Text = "NC"
        objcobroautomatico.TextBox24.Text = ""
        objcobroautomatico.TextBox51.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objcobroautomatico.TextBox51.Text, EmpCodigo)
        If objcobroautomatico.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            objcobroautomatico.TextBox51.Focus()
        Else
            objcobroautomatico.TextBox24.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", objcobroautomatico.TextBox51.Text, EmpCodigo)
        End If

        objcobroautomatico.TextBox50.Text = TextBox6.Text 'TC
        objcobroautomatico.TextBox50.Tag = TextBox6.Tag 'TC

        objcobroautomatico.TextBox25.Text = Label21.Text
        objcobroautomatico.TxtMoneda5.Text = TxtMoneda1.Text
        objcobroautomatico.TxtMoneda6.Text = TxtMoneda2.Text
        objcobroautomatico.TxtMoneda4.Text = importe
        objcobroautomatico.TextBox10.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
        objcobroautomatico.TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", objcobroautomatico.TextBox10.Tag, EmpCodigo)
        objcobroautomatico.Label16.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", objcobroautomatico.TextBox10.Text, EmpCodigo)


        objcobroautomatico.TextBox26.Visible = True
        objcobroautomatico.TextBox27.Visible = True
        objcobroautomatico.TextBox28.Visible = True
        objcobroautomatico.TextBox26.Text = TextBox3.Text
        objcobroautomatico.TextBox26.Tag = TextBox3.Tag
        objcobroautomatico.TextBox27.Text = Label20.Text
        objcobroautomatico.TextBox28.Text = TextBox4.Text
        objcobroautomatico.cargaFormaPago()
        objcobroautomatico.cargaFacturasAplicadas()
        objcobroautomatico.Grabar()
        If Val(objcobroautomatico.TextBox1.Text) > 0 Then 'GRABO EL COBROCLIENTE
            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
