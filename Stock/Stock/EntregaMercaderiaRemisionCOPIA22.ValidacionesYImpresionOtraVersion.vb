Imports System
Imports System.Windows.Forms
Imports System.Drawing.Color
Imports System.Data.SqlClient
Imports MetroFramework.Controls
Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form


    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox9.Text.Trim <> "" Then
            Dim CodProd As Long
            CodProd = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
            If CodProd <> 0 Then
                'Se puede agregar el nuevo detalle por si mismo
                If EstadoDetalle = 0 Then
                    TextBox10.Text = ""
                    TextBox10.Tag = 0
                    For i As Integer = 1 To detEntrega.Rows.Count
                        If EstadoDetalle = 2 And i <> Linea Then
                            If detEntrega.Rows((i - 1))("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        ElseIf EstadoDetalle = 0 Then
                            If detEntrega.Rows((i - 1))("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    Next
                    TextBox9.Tag = CodProd
                    TextBox10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CodProd, EmpCodigo)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox8.Text <> "" Then
            existeCompro = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox8.Text, EmpCodigo)
            If existeCompro = 0 Then
                Mensaje("Sucursal no existe")
                Me.TextBox8.Text = ""
                Me.TextBox8.Focus()
            End If
            detEntrega.Rows(Linea - 1)("Sucursal") = TextBox8.Text
        End If
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        If TextBox14.Text = "" Or TextBox14.Text = "0" Then
            TextBox14.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox14, Label15, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text = "" Or TextBox15.Text = "0" Then
            TextBox15.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox15, Label16, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox16.Text = "" Or TextBox16.Text = "0" Then
            TextBox16.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label17, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox18.Text = "" Or TextBox18.Text = "0" Then
            TextBox18.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox18, Label18, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            TextBox19.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox19, Label22, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            If Not (TextBox19.Tag = 0) Then
                Label22.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox19.Text, EmpCodigo)
            End If
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            TextBox21.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            If Not (TextBox21.Tag = 0) Then
                Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox21.Text, EmpCodigo)
            End If
            cmdGrabar.Enabled = True
        End If
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox20.Text = "" Or TextBox20.Text = "0" Then
            TextBox20.Text = "0"
        Else
            If TextBox19.Text = "" Or TextBox19.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox19.Focus()
            Else
                Dim TC As Long = Me.TextBox19.Tag
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox20.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TC & " ")
                If existeCompro = 0 Then
                    Mensaje("Comprobante de Ventas no Existe")
                    Me.TextBox20.Text = ""
                    Me.TextBox19.Focus()
                Else
                    Me.TextBox20.Tag = existeCompro
                End If


            End If
        End If
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox22.Text = "" Or TextBox22.Text = "0" Then
            TextBox22.Text = "0"
        Else
            If TextBox21.Text = "" Or TextBox21.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox21.Focus()
            Else
                Dim TC As Long = Me.TextBox21.Tag
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox22.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TC & " ")
                If existeCompro = 0 Then
                    Mensaje("Comprobante de Ventas no Existe")
                    Me.TextBox22.Text = ""
                    Me.TextBox21.Focus()
                Else
                    Me.TextBox22.Tag = existeCompro
                End If


            End If
        End If
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
        End If
    End Sub


    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If Me.cmdGrabar.Enabled = True Then
            If Not Me.TextBox29.Tag = 0 Then
                If sentFuncion.Validar_NumCodigo("NUMREMISION", "REMISION", "NUMREMISION = '" & Replace(Me.TextBox29.Text.Trim, "'", "''") & "'  AND FECHAENTREGA = '" & Replace(Me.TextBox30.Text, "'", "''") & "' and CODSUCURSAL = " & Principal.SucCodigo & " and CODEMPRESA = ", EmpCodigo) Then
                    Mensaje("El número de Remisión generado ya existe")
                Else
                    TextBox30.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        Me.TextBox31.Text = Me.TextBox30.Text
        If RTrim(TextBox30.Text) = "" Then
            Mensaje("Ingrese la Fecha de Remisión")
            TextBox30.Focus()
        Else
            If Me.cmdGrabar.Enabled = True Then
                If Not Me.TextBox29.Tag = 0 Then
                    If sentFuncion.Validar_NumCodigo("NUMREMISION", "VENTASENTREGA", "NUMREMISION = '" & Replace(Me.TextBox29.Text.Trim, "'", "''") & "'  AND FECHAENTREGA = '" & Replace(Me.TextBox30.Text, "'", "''") & "' and CODSUCURSAL = " & Principal.SucCodigo & " and CODEMPRESA = ", EmpCodigo) Then
                        Mensaje("El número de Remisión generado ya existe")
                        TextBox29.Focus()
                    Else
                        TextBox31.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox31_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox31.Validated
        If RTrim(TextBox31.Text) = "" Then
            Me.TextBox31.Text = Me.TextBox30.Text
        End If
    End Sub

    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        TextBox32.Tag = sentFuncion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox32.Text, EmpCodigo)
        If TextBox32.Tag = 0 Then
            Mensaje("Vehículo inexistente..verifique!!!")
            TextBox32.Text = ""
            Label53.Text = ""
            TextBox32.Focus()
        Else
            Label53.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "CODVEHICULO", TextBox32.Tag, EmpCodigo)
            TextBox33.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "VEHICULOS", "NUMVEHICULO", TextBox32.Text, EmpCodigo)
            TextBox33.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox33.Tag, EmpCodigo)
            Label54.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox33.Tag, EmpCodigo)
            txtnrochapa.Text = sentFuncion.Descripcion_Tabla("CHAPANRO", "VEHICULOS", "CODVEHICULO", TextBox32.Tag, EmpCodigo)
        End If

    End Sub

    Private Sub TextBox33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.Validated
        TextBox33.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox33.Text, EmpCodigo)
        If TextBox33.Tag = 0 Then
            Mensaje("Chofer inexistente..verifique!!!")
            TextBox33.Text = ""
            Label54.Text = ""
            TextBox33.Focus()
        Else
            Label54.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox33.Tag, EmpCodigo)
        End If
        If TextBox33.Text = "" Then
            Mensaje("Debe ingresar el Chofer")
            TextBox40.Focus()
        End If
    End Sub


    Private Sub TextBox37_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox37.Validated
        TextBox37.Tag = sentFuncion.Validar_Tabla("isnull(CODSUCURSAL,0)", "SUCURSAL", "NUMSUCURSAL", TextBox37.Text, EmpCodigo)
        If TextBox37.Tag <> 0 Then
            Label59.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox37.Tag, EmpCodigo)
        Else
            Mensaje("No existe el Punto de Entrega ingresado")
            TextBox37.Focus()
        End If
    End Sub

    Private Sub TextBox38_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox38.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox38.Text.Trim.Length > 0 Then
                If sentFuncion.Validar_Tabla("CODORDENTRANSFER", "ORDENTRANSFERENCIA", "CODVENTA = " & TextBox4.Tag & " and NUMORDEN", TextBox38.Text, EmpCodigo) > 0 Then
                    TextBox38.Tag = sentFuncion.Validar_Tabla("CODORDENTRANSFER", "ORDENTRANSFERENCIA", "CODVENTA =" & TextBox4.Tag & " and NUMORDEN", TextBox38.Text, EmpCodigo)
                    Label61.Text = sentFuncion.Descripcion_Tabla("convert(varchar(10), FECHA, 103)", "ORDENTRANSFERENCIA", "CODVENTA = " & TextBox4.Tag & " and NUMORDEN", TextBox38.Text, EmpCodigo)
                Else
                    Mensaje("No existe Orden de Transferencia con el Número ingresado.")
                    TextBox38.Text = ""
                    TextBox38.Tag = 0
                    Label61.Text = ""
                    TextBox38.Focus()
                End If
            Else
                TextBox38.Tag = 0
                Label61.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox35_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        Dim TC As Short
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox35, Label57, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        TC = sentFuncion.Validar_Tabla("REMISION", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox35.Text.Trim, EmpCodigo)
        If Me.TextBox35.Text.Length > 0 And TC = 1 Then
            If Not TextBox35.Tag = 0 Then
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo)
                If Label57.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox35.Tag = 0
                    TextBox35.Text = ""
                    Label57.Text = ""
                    TextBox35.Focus()
                End If
            End If
        Else
            Mensaje("Este comprobante no puede ser utilizado para REMISION")
            TextBox35.Focus()
            TextBox29.Text = ""
        End If
    End Sub

    Private Sub TxtMoneda4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

    End Sub

    Private Sub ImprimirComprobante2()
        Dim msgImp As New frmMensaje
        msgImp.lblMensaje.Text = "Desea imprimir este Comprobante"
        msgImp.ShowDialog()
        If msgImp.DialogResult = DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Val(Me.TextBox29.Tag), Principal.IpMaquina, EmpCodigo, SucCodigo)
                    With dr
                        Try
                            Try

                                Do While dr.Read
                                    nomImpresora = dr.Item("impresora")
                                Loop
                            Catch ex As Exception
                            End Try
                        Finally
                            .Close()
                        End Try
                    End With
                Catch
                End Try

            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Call traerdatosempresa()
                Call ImpEntrega2(Principal.nomImpresora)
            End If
        End If
        msgImp.Dispose()
    End Sub


    Public Sub ImpEntrega2(ByVal nomImpresora As String)
        Dim sFile As String
        Dim myReport As New Funcion.Sistema
        Dim objConta As New SentInformes.Informes

        Dim X As Integer

        Dim v As Object = New Reportes.impNotaRemisionActual

        For X = 1 To 3
            sFile = myReport.AppPath(False)
            Try
                Dim cadena As String
                cadena = sFile.Substring(sFile.Length - 3, 3)
                If (cadena = "bin") Then
                    sFile = sFile.Substring(0, sFile.Length - 4)
                End If
            Finally
            End Try
            sFile = sFile + "\DsBalance.xsd"
            v.PrintOptions.PrinterName = nomImpresora
            v.PrintToPrinter(1, False, 0, 0)

        Next

    End Sub


    Private Sub ImprimirComprobante(ByVal nroremision As Long)
        Dim msgImp As New frmMensaje
        msgImp.lblMensaje.Text = "Desea imprimir este Comprobante"
        msgImp.ShowDialog()
        If msgImp.DialogResult = DialogResult.Yes Then
            nomImpresora = ""
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Me.TextBox35.Tag, Principal.IpMaquina, EmpCodigo, SucCodigo)
                    With dr
                        Try
                            Try

                                Do While dr.Read
                                    nomImpresora = dr.Item("impresora")
                                Loop
                            Catch ex As Exception
                            End Try
                        Finally
                            .Close()
                        End Try
                    End With
                Catch
                End Try

            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Call ImpEntrega(Principal.nomImpresora, nroremision)
            End If
        End If
        msgImp.Dispose()
    End Sub

    Public Sub ImpEntrega(ByVal nomImpresora As String, ByVal nroremision As Long)
    End Sub


    Public Sub ImpRemElectronico(ByVal codremision As Long)
        Dim sfile As String
        Dim myReport As New Funcion.Sistema
        Dim fn As New Funcion.Funcion
        Dim objConta As New SentInformes.Informes
        Dim myrpt As New impNotaRemisionElectronica
        sfile = myReport.AppPath(False)
        Try
            Dim cadena As String = sfile.Substring(sfile.Length - 3, 3)
            If (cadena = "bin") Then
                sfile = sfile.Substring(0, sfile.Length - 4)
            End If
        Finally

        End Try
        sfile = sfile + "\DsBalance.xsd"

        If nomImpresora = "" Then
            Dim cod As Integer = fn.ExecuteScalar("SELECT ISNULL(MAX(TC.CODCOMPROBANTE),0) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & Principal.IpMaquina & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.REMISION = 1 AND TC.ELECTRONICO = 1 ")
            nomImpresora = fn.Descripcion_Tabla("ISNULL(MAX(IMPRESORA),'')", "DETPC", "[IP] = '" & Principal.IpMaquina & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE", cod, EmpCodigo)
        End If

        myrpt.DataSourceConnections.Clear()
        myrpt.SetDataSource(objConta.ImpRemisionElectronica(sfile, EmpCodigo, EmpDescripcion, TextBox29.Text, Val(codremision)))
        myrpt.PrintOptions.PrinterName = nomImpresora
        myrpt.PrintToPrinter(1, False, 0, 0)

    End Sub


    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

End Class
End Namespace
