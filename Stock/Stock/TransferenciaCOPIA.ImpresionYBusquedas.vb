Option Compare Text
Imports System.Xml
Imports System.Reflection
Imports System.IO
Imports MetroFramework

Namespace stock
Partial Public Class TransferenciaCOPIA
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Length = 0 Then Exit Sub
        TextBox9.Text = Funcion.Cadenas.Reemplazar(TextBox9.Text.ToString, "-", "/")
        TextBox9.Text = Funcion.Cadenas.AllTrim(TextBox9.Text.ToString)
        If TextBox8.Text <> "" Then
            Dim codigoOrden As String = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", " CODPRODUCTO IN (SELECT CODPRODUCTO FROM ORDENTRANSFERDETALLE WHERE CODORDENTRANSFER = " & TextBox8.Tag & ") AND CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            If CDbl(codigoOrden) = 0 Then
                Mensaje("El producto no figura en la orden...")
                TextBox9.Text = ""
                TextBox10.Text = ""
                Exit Sub
            End If
        End If
        Dim prod As Long = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
        If prod = 0 Then
            Mensaje("El codigo de producto no existe")
            TextBox9.Focus()
            Exit Sub
        Else
            TextBox10.Text = ""
            TextBox10.Tag = 0

            Dim mifila As Integer
            For mifila = 1 To dettransferencia.Rows.Count
                If EstadoDetalle = 2 And mifila <> Linea Then
                    If dettransferencia.Rows(mifila - 1)("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle...!")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
                If EstadoDetalle = 0 Then
                    If dettransferencia.Rows(mifila - 1)("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle...!")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            Next

            Dim Ds As New DataSet
            TextBox9.Tag = prod
            TextBox10.DataBindings.Clear()
            txtmoneda4.DataBindings.Clear()
            txtmoneda6.DataBindings.Clear()
            TxtMoneda18.DataBindings.Clear()
            TxtMoneda19.DataBindings.Clear()
            TxtMoneda20.DataBindings.Clear()
            TxtMoneda21.DataBindings.Clear()
            TextBox19.DataBindings.Clear()
            TxtMoneda30.DataBindings.Clear()
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(TextBox9.Tag, TextBox2.Tag)
            If ultimoinventario <> "" Then
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario...!")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(TextBox9.Tag, TextBox7.Tag)
            If ultimoinventario <> "" Then
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario...!")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If

            Ds.Dispose()
            Ds.Clear()
            Ds = senttransferencia.Productos_Datos(prod, EmpCodigo, SucCodigo, tipocliente, TextBox6.Tag)
            TextBox10.DataBindings.Add(New Binding("Text", Ds, "Table.DESPRODUCTO"))
            TextBox10.DataBindings.Add(New Binding("Tag", Ds, "Table.CODMONEDA"))
            txtmoneda4.DataBindings.Add(New Binding("Text", Ds, "Table.ULTIMOCOSTO"))
            TxtMoneda18.DataBindings.Add(New Binding("Text", Ds, "Table.ULTIMOCOSTO"))
            TxtMoneda19.DataBindings.Add(New Binding("Text", Ds, "Table.PORCENTAJEIVA"))
            TxtMoneda20.DataBindings.Add(New Binding("Text", Ds, "Table.COHEFICIENTEIVA"))
            TxtMoneda21.DataBindings.Add(New Binding("Text", Ds, "Table.PORCENTAJEDESCUENTO"))
            TextBox19.DataBindings.Add(New Binding("Tag", Ds, "Table.PRODUCTOACTIVO"))
            TxtMoneda30.DataBindings.Add(New Binding("Text", Ds, "Table.COSTOPP"))

            txtmoneda4.DataBindings.Clear()
            txtmoneda6.DataBindings.Clear()
            TxtMoneda19.TextoSQL(TxtMoneda19.Text)
            TxtMoneda20.TextoSQL(TxtMoneda20.Text)
            TxtMoneda21.TextoSQL(TxtMoneda21.Text)

            If TextBox19.Tag = 0 Then
                Mensaje("Este producto ya está INACTIVO...")
                TextBox9.Text = ""
                TextBox9.Focus()
                Exit Sub
            End If

            preciotransferencialista = CDec(txtmoneda4.Text)
            codmoneda = TextBox6.Tag
            CotizacionMonedaProducto()

            If TextBox10.Tag <> TextBox6.Tag And (TxtMoneda1.Text.Length = 0 Or TxtMoneda15.Text.Length = 0) Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
                TextBox9.Text = ""
                TextBox9.Focus()
                Exit Sub
            End If

            If TextBox10.Tag <> TextBox6.Tag Then
                Dim utopropor As Decimal
                Dim us, coti, cotipro As Decimal
                us = CDec(txtmoneda4.Text)
                coti = CDec(TxtMoneda15.Text)
                cotipro = CDec(TxtMoneda1.Text)
                utopropor = 0
                utopropor = us * coti
                utopropor = utopropor / cotipro
                txtmoneda4.Text = Math.Round(utopropor, candecimales)
                txtmoneda4.TextoText(txtmoneda4.Text)
            End If

            costopro = CDec(TxtMoneda30.Text)
            If TextBox10.Tag <> TextBox6.Tag Then
                costopro = sentFuncion.Ajuste(CDec(CDbl(costopro) * CDbl(TxtMoneda15.Text) / CDbl(TxtMoneda1.Text)), candecimales)
            End If
            TxtMoneda30.Text = costopro
            TxtMoneda30.TextoSQL(TxtMoneda30.Text)
        End If
    End Sub
    Private Sub CotizacionMonedaProducto()
        Dim cot As New DataSet
        cot = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", cot, "Table.Cotizacion1venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
            If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
            If txtmoneda4.Text.Length = 0 Then txtmoneda4.Text = 0
            Dim cant As Decimal = CDec(TxtMoneda3.Text)
            Dim uni As Decimal = CDec(txtmoneda4.Text)
            txtmoneda6.TextoText(cant * uni)
        End If
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox5.Text = "" Then
            Mensaje("La fecha del comprobante no puede quedar en blanco")
            TextBox5.Focus()
            Exit Sub
        End If
        If IsDate(TextBox5.Text) Then
            TextBox5.Text = CDate(TextBox5.Text)
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox5.Focus()
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox12.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        TextBox2.Text = TextBox2.Text.ToUpper
        Label1.Text = ""
        Dim numsuc As Long = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo, True)
        TextBox2.Tag = numsuc
        If numsuc = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox2.Focus()
        Else
            If TextBox7.Text = TextBox2.Text Then
                Mensaje("El origen no puede ser igual al destino...Verifique!!!")
                TextBox2.Focus()
            Else
                Dim suc As String = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo, True)
                Label1.Text = suc
            End If
        End If
    End Sub
    Private Sub Textbox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then TextBox3.Focus()
        If keyascii = 42 And cmdGrabar.Enabled = True Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas = 0 Then
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label1.Text = ""
            Else
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo, True)
                Label1.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo, True)
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        TextBox7.Text = TextBox7.Text.ToUpper
        Label6.Text = ""
        Dim suc As Long = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox7.Text, EmpCodigo, True)
        TextBox7.Tag = suc
        If suc = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox7.Focus()
        Else
            If TextBox7.Text = TextBox2.Text Then
                Mensaje("El origen no puede ser igual al destino...Verifique!!!")
                TextBox7.Focus()
            Else
                Dim t As String = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox7.Text, EmpCodigo, True)
                Label6.Text = t
            End If
        End If
    End Sub
    Private Sub Textbox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then TextBox8.Focus()
        If keyascii = 42 And cmdGrabar.Enabled = True Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label6.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox3.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                txtFocus.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        dr = senttransferencia.Producto_Sucursal(TextBox9.Tag, TextBox2.Tag)
        Dim exister As Decimal
        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        While dr.Read
            exister = CDec(dr.Item("cantidad"))
            If exister = 0 Then
                Mensaje("Este producto no tiene existencia en Sucursal de origen...Verifique!!!")
            Else
                If CDbl(TxtMoneda3.Text) > CDbl(exister) Then Mensaje("Este producto no tiene suficiente existencia en Sucursal de origen...Verifique!!!")
            End If
        End While
        If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
        If txtmoneda4.Text.Length = 0 Then txtmoneda4.Text = 0
        Dim cant As Decimal = CDec(TxtMoneda3.Text)
        Dim uni As Decimal = CDec(txtmoneda4.Text)
        txtmoneda6.TextoText(cant * uni)
        dr.Close()

        If TextBox8.Text.Trim <> "" Then ' Para las sucursales o deposito 
            Dim CantidadOrdenTR As Decimal = sentFuncion.Validar_CantidadOrdenTR("CANTIDAD", "ORDENTRANSFERDETALLE", "CODORDENTRANSFER = " & TextBox8.Tag & " AND  CODPRODUCTO ", TextBox9.Tag)
            Dim CantidadProductoTransferidoTR As Decimal = sentFuncion.Validar_CantidadOrdenTR("ISNULL(SUM(OD.CANTIDAD),0)", "ORDENESTRANFERENCIAS OD ", " OD.CODORDENTRANSFER = " & TextBox8.Tag & " AND  OD.CODPRODUCTO", TextBox9.Tag)
            Dim CantidadNecesariaTR As Decimal = CantidadOrdenTR - CantidadProductoTransferidoTR
            If Me.cmdGrabar.Text <> "&GrabarMod." Then ' Aqui va el almacen o deposito 
                If cant > CantidadNecesariaTR Then ' Si esta en una transferencia se debe analizar de cuantas faltan en la orden de transferencia
                    Mensaje("La cantidad a transferir debe ser menor o igual a " & CantidadNecesariaTR & " ") : Me.TxtMoneda3.Focus()
                Else
                End If
            Else
                If cant > CantidadTransferida Then
                    Mensaje("La cantidad a transferir debe ser menor o igual a " & CantidadTransferida & " ") : Me.TxtMoneda3.Focus()
                Else
                End If
            End If
        Else
        End If
    End Sub
    Private Sub Transferencia_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim carpetassembly As String = asm.Location
        Dim folder As String = carpetassembly
        folder = System.IO.Path.GetDirectoryName(carpetassembly)
        Dim file As New System.IO.FileInfo(folder & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(file.FullName)
        Dim xml As XmlNode
        For Each xml In doc.Item("configuration").Item("Usuario")
            If xml.Name = "add" Then
                If xml.Attributes.GetNamedItem("key").Value = "Transferencia" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xml.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xml.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xml.Attributes.GetNamedItem("key").Value = "TransferenciaColor1" Then xml.Attributes.GetNamedItem("value").Value = Color1
                If xml.Attributes.GetNamedItem("key").Value = "TransferenciaColor2" Then xml.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        doc.Save(file.FullName)
    End Sub
    Private Sub ImprimirComprobante()
        Dim mensajeForm As New frmMensaje
        mensajeForm.lblMensaje.Text = "Desea imprimir este Comprobante"
        mensajeForm.ShowDialog()
        If mensajeForm.DialogResult = Windows.Forms.DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
            End If
            If nomImpresora = "" Then Mensaje("No ha seleccionado una impresora") : mensajeForm.Dispose() : Exit Sub
            PrintReport(nomImpresora)
        End If
        mensajeForm.Dispose()
    End Sub
    Private Sub PrintReport(ByVal printerName As String)
        Dim pageMargins As CrystalDecisions.Shared.PageMargins
        Dim report As New imptransferencia
        pageMargins = report.PrintOptions.PageMargins
        pageMargins.bottomMargin = 350
        pageMargins.leftMargin = 350
        pageMargins.rightMargin = 350
        pageMargins.topMargin = 350
        report.PrintOptions.ApplyPageMargins(pageMargins)
        report.SetDataSource(Impcomprobante)
        report.PrintOptions.PrinterName = printerName
        report.PrintToPrinter(1, False, 0, 0)
        report.Close()
        report.Dispose()
    End Sub
    Public Function Impcomprobante() As DataSet
        Dim app As String
        Dim funcSistema As New Funcion.Sistema
        Dim sentInfo As New SentInformes.Informes
        Dim infForm As New VerInformes
        app = funcSistema.AppPath(False)
        Try
            Dim newFolder As String = app.Substring(app.Length - 3, 3)
            If newFolder = "bin" Then app = app.Substring(0, app.Length - 4)
        Finally
        End Try
        app = app & "\DsBalance.xsd"
        Return sentInfo.ImpTransferencia(app, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, Val(TextBox1.Text))
    End Function

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    Public Sub BuscarXNumero()
        Dim txtaux As String = ""
        If UsuNivel <> 1 Then
            txtaux = "CODSUCURSAL = " & SucCodigo & " AND CODEMPRESA = "
        End If
        MdBuscador.Buscar_Tabla_Ultimo("TRANFERENCIA", "CONVERT(VARCHAR(10), FECHATRANSFERENCIA, 103)", "CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Buscar Transferencia", txtaux, "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas = 0 Then
        Else
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
            CargarDatos = True
            CargarDetalle()
        End If
    End Sub

    Private Sub BuscarProductos()
        Dim v1 As String = Me.TxtMoneda1.Text 'FORMATO 999.999,99
        v1 = v1.Replace(".", "")
        v1 = v1.Replace(",", ".")       '999999.99

        If v1 = "0" Then v1 = "1"

        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas = 0 Then
        Else
            TextBox9.Tag = MdBuscador.Campo_clave_tablas
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub
End Class
End Namespace
