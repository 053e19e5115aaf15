Imports BD.Datos
Imports Funcion.Sistema
Imports System.Data.DataTable
Imports System.Object

Namespace stock
Partial Public Class Transferencia
    Inherits System.Windows.Forms.Form


    Private Sub PrintReport(ByVal printerName As String)

        Dim sentFuncion As New Funcion.Sistema
        Dim sentinformes As New SentInformes.Informes
        Dim sPath As String
        sPath = sentFuncion.AppPath(False)
        Try
            Dim subruta As String = sPath.Substring(sPath.Length - 3, 3)

            If subruta = "bin" Then
                sPath = sPath.Substring(0, sPath.Length - 4)
            End If
        Finally

        End Try

        Dim rpt As String

        If TextBox3.Text = "CONSI" Or TextBox3.Text = "DEVCO" Then
            rpt = "impconsignacion"
        Else
            rpt = "imptransferencia1lx350"
        End If

        Dim strReporte As String
        strReporte = sPath
        strReporte += "\" & rpt & ".rpt"

        Dim obj As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        obj.Load(strReporte)

        sPath += "\DsBalance.xsd"
        If TextBox3.Text = "CONSI" Or TextBox3.Text = "DEVCO" Then
            Dim remconsi As String
            If TextBox3.Text = "CONSI" Then
                remconsi = "****   ENVIO A CONSIGNACION   ****"
            Else
                remconsi = "****   DEVOLUCION DE CONSIGNACION   ****"
            End If
            obj.SetDataSource(sentinformes.infConsignacion(sPath, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox3.Text, TextBox4.Text, TextBox6.Tag, candecimales, dettransferencia, TextBox8.Text, TextBox5.Text, Label20.Text, TextBox7.Text, TextBox6.Text, Label19.Text, ComboBox1.SelectedValue, remconsi))
        Else
            obj.SetDataSource(sentinformes.ImpTransferencia(sPath, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, Val(TextBox1.Text), Label29.Text, Label14.Text, Chapa, NombreChofer, RucEmpresa, CedulaChofer, DireccionChofer, TextBox4.Text, Label6.Text, Direccion1, Direccion2))
        End If

        obj.PrintOptions.PrinterName = printerName
        obj.PrintToPrinter(1, False, 0, 0)
        obj.Dispose()
    End Sub
    Public Function Impcomprobante() As DataSet
        Dim sentFuncion As New Funcion.Sistema
        Dim sentinformes As New SentInformes.Informes
        Dim vistaprevia As New VerInformes
        Dim sPath As String = sentFuncion.AppPath(False)
        Try
            Dim subruta As String = sPath.Substring(sPath.Length - 3, 3)

            If subruta = "bin" Then
                sPath = sPath.Substring(0, sPath.Length - 4)
            End If
        Finally

        End Try

        sPath += "\DsBalance.xsd"

        Return sentinformes.ImpTransferencia(sPath, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion _
        , Val(TextBox1.Text), Rua, "", "", "", "", "", "", "", "", "", "")

    End Function
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    Public Sub BuscarXNumero()
        MdBuscador.Buscar_Tabla_Ultimo("TRANFERENCIA ", "CONVERT(VARCHAR(10), FECHATRANSFERENCIA, 103)", "CODTRANSFERENCIA", "NUMTRANSFERENCIA",
        "Transferencia", "CODSUCURSAL = " & Val(Principal.SucCodigo) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
            CargarDatos = True
            CargarDetalle()
        End If
    End Sub
    Private Sub BuscarProductos()
        Dim precio As String = TxtMoneda1.Text
        precio = precio.Replace(".", "")
        precio = precio.Replace(",", ".")
        If precio = "0" Then
            precio = "1"
        End If
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA",
      "Productos", "P.PRODUCTOACTIVO =1 AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas

        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        impresiondirecta()
    End Sub
    Private Sub impresiondirecta()

        Try

            dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquinaImp, Principal.EmpCodigo, Principal.SucCodigo)
            Try

                While dr.Read()
                    Principal.nomImpresora = dr.Item("impresora")
                End While

            Catch

            Finally
                dr.Close()
            End Try
        Catch

        End Try

        Dim sentSistema As New Funcion.Sistema
        Dim sentinformes As New SentInformes.Informes
        Dim sPath As String
        sPath = sentSistema.AppPath(False)
        Try
            Dim subruta As String = sPath.Substring(sPath.Length - 3, 3)

            If subruta = "bin" Then
                sPath = sPath.Substring(0, sPath.Length - 4)
            End If
        Finally

        End Try
        Dim rpt As String

        If TextBox3.Text = "CONSI" Or TextBox3.Text = "DEVCO" Then
            rpt = "impconsignacion"
        Else
            rpt = "impNotaRemisionElectronica"
        End If

        If ComboBox1.SelectedValue <> "" Then
            ComboBox1.Tag = sentFuncion.Validar_Tabla("codTIPOCLIENTE", "TIPOCLIENTE", "numTIPOCLIENTE", ComboBox1.SelectedValue, Principal.EmpCodigo)
        End If


        Dim strReporte As String
        strReporte = sPath
        strReporte += "\" & rpt & ".rpt"
        sPath += "\DsBalance.xsd"

        Dim obj As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        If TextBox3.Text = "CONSI" Or TextBox3.Text = "DEVCO" Then
            obj.Load(strReporte)

            Dim remconsi As String
            If TextBox3.Text = "CONSI" Then
                remconsi = "** ENVIO A CONSIGNACION **"
            Else
                remconsi = "** DEVOLUCION DE CONSIGNACION **"
            End If
            obj.SetDataSource(sentinformes.infConsignacion(sPath, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox3.Text, TextBox4.Text, TextBox6.Tag, candecimales, dettransferencia, TextBox8.Text, TextBox5.Text, Label20.Text, TextBox7.Text, TextBox6.Text, Label19.Text, ComboBox1.SelectedValue, remconsi))
        Else
            If sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "REMISION = 1 AND CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo) = 1 Then
                obj.Dispose()
                ImpRemElectronico(Val(TextBox1.Text), Principal.nomImpresora)
                Exit Sub
            Else
                obj.Load(strReporte)
                If TextBox1.Text = "" Then
                    obj.SetDataSource(sentinformes.infTransferenciaImpDirecta(sPath, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox3.Text, TextBox4.Text, TextBox6.Tag, candecimales, dettransferencia, Label1.Text, TextBox5.Text, Label20.Text, Label6.Text, TextBox6.Text, Label6.Text))
                Else
                    obj.SetDataSource(sentinformes.ImpTransferencia(sPath, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, Val(TextBox1.Text), Rua, "", "", "", "", "", "", "", "", "", ""))
                End If
            End If


        End If
        obj.PrintOptions.PrinterName = Principal.nomImpresora
        obj.PrintToPrinter(1, False, 0, 0)
        obj.Dispose()

        dettransferencia.DefaultView.Sort = "Lin"


    End Sub
    Public Sub ImpRemElectronico(ByVal codRemision As Int64, ByVal nomImpresora As String)

        Dim sentSistema As New Funcion.Sistema
        Dim sentinformes As New SentInformes.Informes
        Dim sPath As String
        Dim rptImpresora As New impNotaRemisionElectronica()


        sPath = sentSistema.AppPath(False)
        Try
            dr = sentdetpc.Ultimo(sentFuncion.ExecuteScalar("SELECT CODCOMPROBANTE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codRemision & ""), Principal.IpMaquinaImp, Principal.EmpCodigo, Principal.SucCodigo)
            Try

                While dr.Read()
                    nomImpresora = dr.Item("impresora")
                End While

            Catch

            Finally
                dr.Close()
            End Try
        Catch

        End Try
        Try
            Dim subruta As String = sPath.Substring(sPath.Length - 3, 3)

            If subruta = "bin" Then
                sPath = sPath.Substring(0, sPath.Length - 4)
            End If
        Finally

        End Try
        sPath += "\DsBalance.xsd"

        rptImpresora.SetDataSource(sentinformes.ImpEntregaMercaderiaElectronicoCorto(sPath, Principal.EmpCodigo, codRemision))
        rptImpresora.PrintOptions.PrinterName = nomImpresora
        rptImpresora.PrintToPrinter(1, False, 0, 0)
        rptImpresora.Dispose()

    End Sub
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox7.Focus()

            Case Keys.Down

                TextBox9.Focus()

        End Select
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        ' Consulta si presiona ENTER
        Dim limite As Int16
        limite = Asc(e.KeyChar)
        If limite = 13 Then
            TextBox9.Focus()
        End If
        ' Consulta si presiona la tecla *
        If limite = 42 Then
            Dim aDataSet As New DataSet
            MdBuscador.Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox8.DataBindings.Clear()
            aDataSet.Dispose()
            aDataSet.Clear()
            aDataSet = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(MdBuscador.Campo_clave_tablas), Principal.EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", aDataSet, "Table.NUMCODIGO"))
            TextBox8.Text = TextBox8.Text.Trim
            e.Handled = True
        End If
        If limite = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If cmdGrabar.Enabled Then

            TextBox8.Text = TextBox8.Text.ToUpper
            Label19.Text = ""
            TextBox8.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox8.Text, Principal.EmpCodigo)
            If TextBox8.Tag = 0 And TextBox8.Text <> "" Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox8.Focus()
            Else
                Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox8.Text, Principal.EmpCodigo)
                tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox8.Text, Principal.EmpCodigo)
            End If
        End If

    End Sub
    Private Sub ComboBox1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedValueChanged

        modificaprecio()

    End Sub
    Private Sub modificaprecio()
        Dim Fila As Integer
        Dim preciomodificado As Decimal
        If TextBox3.Text = "CONSI" Or TextBox3.Text = "DEVCO" Then

            If dettransferencia.Rows.Count > 0 Then


                For Fila = 0 To dettransferencia.Rows.Count - 1
                    SugerirPrecio(dettransferencia.Rows(Fila).Item("codproducto"))
                    preciomodificado = TxtMoneda5.Text
                    dettransferencia.Rows(Fila).Item("precio") = preciomodificado

                Next
            End If
        Else
            TxtMoneda5.Text = 0

        End If

    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode


            Case Keys.Up
                TextBox7.Focus()

            Case Keys.Down
                TextBox12.Focus()

        End Select
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        ' Consulta si presiona ENTER
        Dim limite As Int16
        limite = Asc(e.KeyChar)
        If limite = 13 Then
            TextBox13.Focus()
        End If

        ' Consulta si presiona la tecla *
        If limite = 42 Then
            Dim aDataSet As New DataSet
            MdBuscador.Buscar_Tabla("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox11.DataBindings.Clear()
            aDataSet.Dispose()
            aDataSet.Clear()
            aDataSet = sentFuncion.DsRecorrerTabla("NUMVEHICULO", "VEHICULOS", "CODVEHICULO", Val(MdBuscador.Campo_clave_tablas), Principal.EmpCodigo)
            TextBox11.DataBindings.Add(New Binding("Text", aDataSet, "Table.NUMCODIGO"))
            TextBox11.Text = TextBox11.Text.Trim
            e.Handled = True
        End If
        If limite = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If cmdGrabar.Enabled Then
            TextBox11.Text = TextBox11.Text.ToUpper
            Label14.Text = ""
            TextBox11.Tag = sentFuncion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox11.Text, Principal.EmpCodigo)

            Dim codChofer As Decimal
            codChofer = sentFuncion.Validar_Tabla("CODCHOFER", "VEHICULOS", "NUMVEHICULO", TextBox11.Text, Principal.EmpCodigo)
            NombreChofer = sentFuncion.Descripcion_Tabla("RTRIM(DESCHOFER)", "CHOFERES", "CODCHOFER", codChofer, Principal.EmpCodigo)
            CedulaChofer = sentFuncion.Descripcion_Tabla("RTRIM(CEDULA)", "CHOFERES", "CODCHOFER", codChofer, Principal.EmpCodigo)
            DireccionChofer = sentFuncion.Descripcion_Tabla("RTRIM(DIRECCION)", "CHOFERES", "CODCHOFER", codChofer, Principal.EmpCodigo)

            Chapa = sentFuncion.Descripcion_Tabla("RTRIM(CHAPANRO)", "VEHICULOS", "CODVEHICULO", TextBox11.Tag, Principal.EmpCodigo)
            RucEmpresa = sentFuncion.Descripcion_Tabla("RTRIM(RUCCONTRIBUYENTE)", "EMPRESA", "CODEMPRESA", Principal.EmpCodigo, Principal.EmpCodigo)
            Rua = sentFuncion.Descripcion_Tabla("RTRIM(RUA)", "VEHICULOS", "CODVEHICULO", TextBox11.Tag, Principal.EmpCodigo)
            Dim marca As String = sentFuncion.Descripcion_Tabla("RTRIM(MARCA)", "VEHICULOS", "CODVEHICULO", TextBox11.Tag, Principal.EmpCodigo)


            Dim tipoVehi As Integer = sentFuncion.Validar_Tabla("codTipoVehiculo", "VEHICULOS", "CODVEHICULO", TextBox11.Tag, Principal.EmpCodigo)
            If Val(tipoVehi) = 0 Then
                MsgBox("El vehículo seleccionado no tiene tipo de vehículo cargado, favor verificar...", MsgBoxStyle.Information)
                TextBox11.Tag = 0
                TextBox11.Text = ""
                Label4.Text = ""
            End If
            If marca.Trim = "" Then
                MsgBox("El vehículo seleccionado no tiene marca cargada, favor verificar...", MsgBoxStyle.Information)
                TextBox11.Tag = 0
                TextBox11.Text = ""
                Label4.Text = ""
            End If
            Label29.Text = Rua
            If CedulaChofer.Trim = "" Then
                MsgBox("El chofer asignado a este vehículo no tiene cédula cargada, favor verificar, favor verificar...", MsgBoxStyle.Information)
                TextBox11.Tag = 0
                TextBox11.Text = ""
                Label4.Text = ""

            ElseIf Not IsNumeric(CedulaChofer) Then
                MsgBox("La cédula del chofer asignado este vehículo está mal cargada, favor verificar...", MsgBoxStyle.Information)
                TextBox11.Tag = 0
                TextBox11.Text = ""
                Label4.Text = ""
            End If

            If TextBox11.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox11.Focus()
            Else
                Label14.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox11.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox11.Focus()

            Case Keys.Down

                txtFocus.Focus()

        End Select
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' Consulta si presiona ENTER
        Dim limite As Int16
        limite = Asc(e.KeyChar)
        If limite = 13 Then
            txtFocus.Focus()
        End If
        If limite = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        ' Consulta si presiona ENTER
        Dim limite As Int16
        limite = Asc(e.KeyChar)
        If limite >= 48 And limite <= 57 Then
            If TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5 Then
                TextBox13.AppendText("/")
            End If
        End If
        If limite = 13 Then
            TextBox14.Focus()
        End If
        If limite = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox11.Focus()

            Case Keys.Down

                TextBox12.Focus()

        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox13.Focus()

            Case Keys.Down

                TextBox15.Focus()

        End Select
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' Consulta si presiona ENTER
        Dim limite As Int16
        limite = Asc(e.KeyChar)
        If limite = 13 Then
            TextBox15.Focus()
        End If

        ' Consulta si presiona la tecla *
        If limite = 42 And cmdGrabar.Enabled Then
            Dim aDataSet As New DataSet
            MdBuscador.Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox14.DataBindings.Clear()
            aDataSet.Dispose()
            aDataSet.Clear()
            aDataSet = sentFuncion.DsRecorrerTabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", Val(MdBuscador.Campo_clave_tablas), Principal.EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("Text", aDataSet, "Table.NUMCODIGO"))
            TextBox14.Text = TextBox14.Text.Trim
            e.Handled = True
        End If
        If limite = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        TextBox14.Text = TextBox14.Text.ToUpper
        Label21.Text = ""
        Dim cod As Int64
        cod = sentFuncion.Validar_Tabla("CODCIUDAD", "CIUDAD", "NUMCIUDAD", TextBox14.Text, Principal.EmpCodigo)
        TextBox14.Tag = cod
        If cod = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox14.Focus()
        Else
            Dim detalle As String = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "NUMCIUDAD", TextBox14.Text, Principal.EmpCodigo)
            Label21.Text = detalle
        End If
    End Sub


    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox14.Focus()

            Case Keys.Down

                TextBox16.Focus()

        End Select
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Consulta si presiona ENTER
        Dim limite As Int16
        limite = Asc(e.KeyChar)
        If limite = 13 Then
            TextBox16.Focus()
        End If

        ' Consulta si presiona la tecla *
        If limite = 42 And cmdGrabar.Enabled Then
            Dim aDataSet As New DataSet
            MdBuscador.Buscar_Tabla("DEPARTAMENTO", "DESDEPARTAMENTO", "CODDEPARTAMENTO", "NUMDEPARTAMENTO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox15.DataBindings.Clear()
            aDataSet.Dispose()
            aDataSet.Clear()
            aDataSet = sentFuncion.DsRecorrerTabla("NUMDEPARTAMENTO", "DEPARTAMENTO", "CODDEPARTAMENTO", Val(MdBuscador.Campo_clave_tablas), Principal.EmpCodigo)
            TextBox15.DataBindings.Add(New Binding("Text", aDataSet, "Table.NUMCODIGO"))
            TextBox15.Text = TextBox15.Text.Trim
            e.Handled = True
        End If
        If limite = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        TextBox15.Text = TextBox15.Text.ToUpper
        Label22.Text = ""
        Dim cod As Int64
        cod = sentFuncion.Validar_Tabla("CODDEPARTAMENTO", "DEPARTAMENTO", "NUMDEPARTAMENTO", TextBox15.Text, Principal.EmpCodigo)
        TextBox15.Tag = cod
        If cod = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox15.Focus()
        Else
            Dim detalle As String = sentFuncion.Descripcion_Tabla("DESDEPARTAMENTO", "DEPARTAMENTO", "NUMDEPARTAMENTO", TextBox15.Text, Principal.EmpCodigo)
            Label22.Text = detalle
        End If
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox15.Focus()

            Case Keys.Down

                TextBox17.Focus()

        End Select
    End Sub
End Class
End Namespace
