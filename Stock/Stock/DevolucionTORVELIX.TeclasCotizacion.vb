Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Data
Imports System.ComponentModel


Namespace Stock
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form


    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        Dim Cantidad As Decimal
        Dim Precio As Decimal
        Dim Total As Decimal
        If TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text.Length = 0 Then
            TxtMoneda4.Text = 0
        End If
        Cantidad = CType(TxtMoneda3.Text, Decimal)
        Precio = CType(TxtMoneda4.Text, Decimal)
        If CDbl(TxtMoneda19.Text) = 0 Then
            TxtMoneda5.TextoText(Cantidad * Precio)
            TxtMoneda6.Text = 0
        Else
            TxtMoneda6.TextoText(Cantidad * Precio)
            TxtMoneda5.Text = 0
        End If
    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim Codigo As Short
        Codigo = Asc(e.KeyChar)
        If Codigo = 13 Then
            TxtMoneda11.Focus()
        End If
        If Codigo = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Dim f As String
        Dim a As Integer
        f = Me.Fecha1.Text
        a = f.Length
        If f = "  /  /    " Or a < 10 Then
            Mensajes("Ingrese la fecha (DD/MM/AAAA)")
            Me.Fecha1.Focus()
        Else
            validez = Principal.funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND CODVENDEDOR", Me.TextBox13.Tag, Principal.EmpCodigo)
            If validez <> "0" Then
                Principal.FechaValidez = CDate(validez)
                HOY = CDate(Me.Fecha1.Text)
                If CDate(Principal.FechaValidez) < HOY Then
                    Mensajes("El timbrado del comprobante ya vencio")
                    Label61.Text = ""
                    Me.TextBox3.Focus()
                End If
            Else
                Mensajes("El comprobante de este vendedor no tiene fecha de validez")
                Me.TextBox3.Focus()
            End If
            If Me.cmdGrabar.Text = "&Grabar" Then
                If Principal.PERIODO1 <> "0" And Principal.PERIODO2 <> "0" Then
                    FechaPeriodo1 = CDate(Principal.PERIODO1)
                    FechaPeriodo2 = CDate(Principal.PERIODO2)
                    FECHA = CDate(Me.Fecha1.Text)
                    If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                        Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                        Me.Fecha1.Text = Now.ToShortDateString
                        Me.Fecha1.Focus()
                        Exit Sub
                    End If
                Else
                    Mensajes("No se cuenta con el periodo de validez de comprobantes")
                    Me.TextBox11.Focus()
                    Exit Sub
                End If
            Else
                If FEC_TEM1 <> Fecha1.Text Then
                    If Principal.PERIODO1 <> "0" And Principal.PERIODO2 <> "0" Then
                        FechaPeriodo1 = CDate(Principal.PERIODO1)
                        FechaPeriodo2 = CDate(Principal.PERIODO2)
                        FECHA = CDate(Me.Fecha1.Text)
                        If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                            Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                            Me.Fecha1.Focus()
                            Exit Sub
                        End If
                    Else
                        Mensajes("No se cuenta con el periodo de validez de comprobantes")
                        Me.TextBox11.Focus()
                        Exit Sub
                    End If
                End If
            End If
            Mensajes(Fecha1.Mensaje)
        End If

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox20.Focus()
            Case Keys.Down
                Me.TextBox8.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select
    End Sub

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub
    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox7.KeyPress
        'Variables
        Dim Codigo As Short
        Codigo = Asc(e.KeyChar)
        If Codigo = 13 Then
            TextBox9.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", "Buscar Comprobante Venta", "CODCLIENTE = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox8.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If Codigo = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Label61.Focus()
            Case Keys.Down
                Me.TextBox20.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda4.Focus()
            Case Keys.Down
                Me.TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensajes(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
        If TextBox8.Text = "" Then
            TextBox7.Text = ""
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox8.KeyPress
        'Variables
        Dim Codigo As Short
        Codigo = Asc(e.KeyChar)
        If Codigo = 13 Then
            TextBox7.Focus()
        End If
        If Codigo = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox8.Tag = Val(Campo_clave_tablas)
                TextBox8.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Codigo = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled = True Then
            'Validar Comprobante del Cliente
            If TextBox7.Text = "" Then
                TextBox8.ReadOnly = False
                TextBox7.ReadOnly = False
                TextBox7.Tag = 0
            Else
                TextBox7.Tag = Principal.funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox7.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & TextBox8.Tag & " AND CODCLIENTE = " & TextBox2.Tag & " ")
                If Val(TextBox7.Tag) = 0 Then
                    Mensajes("Comprobante de Ventas no Existe o no pertenece al Cliente " & Label19.Text)
                    TextBox7.Text = ""
                    TextBox7.Focus()
                Else
                    If Principal.funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox7.Tag, Principal.EmpCodigo) = 1 Then
                        Mensajes("Esta venta está Anulada, no puede aplicar una Devolución")
                        TextBox7.Text = ""
                        TextBox7.Tag = 0
                        TextBox7.Focus()
                    Else
                        TextBox8.ReadOnly = True
                        TxtMoneda4.ReadOnly = True
                        CargarDetalleVenta()
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub CargarDetalleVenta()
        drVentas = sentVentas.drDetalle(CLng(Me.TextBox7.Tag))
        MakeTableVenta()
        Try
            While drVentas.Read
                MakeDataSetVenta()
            End While

        Catch aex As Exception
            MsgBox(aex.ToString)
        Finally
            drVentas.Close()
        End Try
    End Sub

    Private Sub MakeTableVenta()
        detVentas = New DataTable("detVentas")
        Dim CodPro As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim CodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(Long))
        Dim Cant As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim UtlmoCosto As DataColumn = New DataColumn("UltimoCosto", GetType(String))
        Dim PromCosto As DataColumn = New DataColumn("Costopromedio", GetType(String))
        Dim PreVtaBruto As DataColumn = New DataColumn("Precioventabruto", GetType(String))
        Dim PreVtaNeto As DataColumn = New DataColumn("Precioventaneto", GetType(String))
        Dim PreVtaLista As DataColumn = New DataColumn("Precioventalista", GetType(String))
        Dim PorIva As DataColumn = New DataColumn("PorIva", GetType(String))
        Dim PorDesc As DataColumn = New DataColumn("PorDesc", GetType(String))
        Dim PorComis As DataColumn = New DataColumn("Porcencomi", GetType(String))
        detVentas.Columns.Add(CodPro)
        detVentas.Columns.Add(CodMoneda)
        detVentas.Columns.Add(Cant)
        detVentas.Columns.Add(PreVtaBruto)
        detVentas.Columns.Add(PreVtaNeto)
        detVentas.Columns.Add(PreVtaLista)
        detVentas.Columns.Add(PromCosto)
        detVentas.Columns.Add(UtlmoCosto)
        detVentas.Columns.Add(PorIva)
        detVentas.Columns.Add(PorDesc)
        detVentas.Columns.Add(PorComis)
    End Sub
    Private Sub MakeDataSetVenta()
        Dim Fila As Integer
        Dim oCustomerRow As DataRow
        Fila = detVentas.Rows.Count + 1
        oCustomerRow = detVentas.NewRow()
        detVentas.Rows.Add(oCustomerRow)
        detVentas.Rows(Fila - 1)("CodProducto") = drVentas("codproducto")
        txtPrecio.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        txtPrecio.Text = drVentas("cantidadventa")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("Cantidad") = txtPrecio.Text
        txtPrecio.Text = drVentas("Iva")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("PorIva") = txtPrecio.Text
        txtPrecio.Text = drVentas("Desc")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("PorDesc") = txtPrecio.Text
        txtPrecio.Text = drVentas("Porcencomi")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("Porcencomi") = txtPrecio.Text
        detVentas.Rows(Fila - 1)("CodMoneda") = drVentas("CodMoneda")
        'Si tengo al menos una venta para manejar
        If GroupBox2.Enabled = True Then
            TextBox6.Tag = Principal.funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", drVentas("CODVENTA"), Principal.EmpCodigo)
            TextBox6.Text = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, Principal.EmpCodigo)
            Label21.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, Principal.EmpCodigo)
            DecimalMoneda()
            TxtMoneda1.Text = Principal.funcion.Descripcion_Tabla("COTIZACION1", "VENTAS", "CODVENTA", drVentas("CODVENTA"), Principal.EmpCodigo)
            TxtMoneda2.Text = Principal.funcion.Descripcion_Tabla("COTIZACION2", "VENTAS", "CODVENTA", drVentas("CODVENTA"), Principal.EmpCodigo)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            GroupBox2.Enabled = False
        End If
        If CDbl(Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", drVentas("CODMONEDA"), Principal.EmpCodigo)) = 1.0 Then
            txtPrecio.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            txtPrecio.TxtMonedaDecimales = 0
        End If
        txtPrecio.Text = drVentas("precioventabruto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("precioventabruto") = txtPrecio.Text
        txtPrecio.Text = drVentas("precioventaneto")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("precioventaneto") = txtPrecio.Text
        txtPrecio.Text = drVentas("precioventalista")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("precioventalista") = txtPrecio.Text
        txtPrecio.Text = drVentas("costoultimo")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("UltimoCosto") = txtPrecio.Text
        txtPrecio.Text = drVentas("Costopromedio")
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(Fila - 1)("Costopromedio") = txtPrecio.Text
    End Sub

    Private Sub Configuraciones()
        Dim assem As Assembly = Assembly.GetExecutingAssembly()
        Dim nPath As String = assem.Location
        Dim assemPath As String = nPath
        assemPath = Path.GetDirectoryName(nPath)
        Dim file As New System.IO.FileInfo(assemPath + "\ElriVo.xml")
        Dim xmlDocument As New XmlDocument

        xmlDocument.Load(file.FullName)
        ' Define xml node
        Dim xNode As XmlNode
        For Each xNode In xmlDocument.Item("configuration").Item("Usuario")
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assem As Assembly = Assembly.GetExecutingAssembly()
        Dim nPath As String = assem.Location
        Dim assemPath As String = nPath
        assemPath = Path.GetDirectoryName(nPath)
        Dim file As New System.IO.FileInfo(assemPath + "\ElriVo.xml")
        Dim xmlDocument As New XmlDocument

        xmlDocument.Load(file.FullName)
        ' Define xml node
        Dim xNode As XmlNode
        For Each xNode In xmlDocument.Item("configuration").Item("Usuario")
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlDocument.Save(file.FullName)

    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
End Class
End Namespace
