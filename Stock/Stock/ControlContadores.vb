Imports System.Windows.Forms
Imports Stock.Reportes
Imports Stock.Informes
Imports Stock.VerInformes
Imports CrystalDecisions.Shared

Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine


Namespace Stock
Partial Public Class ControlContadores
    Inherits System.Windows.Forms.Form

#Region "EXS"

    Private Sub textbox10_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                txtSucursalDesde.Focus()
                e.Handled = True
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub textbox19_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                txtNumSucursalDesde.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region

#Region "EVENTOS_Validate"

    Private Sub txtNumSucursalDesde_Validated(sender As Object, e As System.EventArgs) Handles txtNumSucursalDesde.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(txtNumSucursalDesde, lblDescripSucursalDesde, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
    End Sub

    Private Sub txtNumSucursalHasta_Validated(sender As Object, e As System.EventArgs) Handles txtNumSucursalHasta.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(txtNumSucursalHasta, lblDescripSucursalHasta, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
    End Sub

    Private Sub TextBoX3_Validated(sender As Object, e As System.EventArgs)
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox3, Label19, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", Principal.EmpCodigo))
    End Sub

    Private Sub TextBoX4_Validated(sender As Object, e As System.EventArgs)
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox4, Label31, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", Principal.EmpCodigo))
    End Sub


    Private Sub TextBoX5_Validated(sender As Object, e As System.EventArgs)
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox5, Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", Principal.EmpCodigo))
    End Sub

    Private Sub TextBoX6_Validated(sender As Object, e As System.EventArgs)
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox6, Label32, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(sender As Object, e As System.EventArgs)
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox7, Label16, "NUMCOMPRA", "COMPRAS", "CONVERT(VARCHAR(10),FECHACOMPRA,103)", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(sender As Object, e As System.EventArgs)
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox8, Label15, "NUMCOMPRA", "COMPRAS", "CONVERT(VARCHAR(10),FECHACOMPRA,103)", Principal.EmpCodigo))
    End Sub

    Private Sub TextBoX9_Validated(sender As Object, e As System.EventArgs)
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox9, Label22, "NUMMONEDA", "MONEDA", "DESMONEDA", Principal.EmpCodigo))
    End Sub

    Private Sub textbox10_Validated(sender As Object, e As System.EventArgs)
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox10, Label34, "NUMMONEDA", "MONEDA", "DESMONEDA", Principal.EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(sender As Object, e As System.EventArgs)
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(sender As Object, e As System.EventArgs)
        Principal.Mensaje(Fecha2.Mensaje)
        If Fecha2.FechaCadena = "" Then Fecha2.Text = Now.ToShortDateString()
    End Sub

    Private Sub textbox19_Validated(sender As Object, e As System.EventArgs)
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()

        End If
    End Sub


#End Region

#Region "INFORME"
    ''''''''''''''''''''''''''''INFORME''''''''''''''''''''''''''''''''''''

    Sub ControlCargaCompras()

        Dim chkcontado As Byte
        If FlatCheckBox1.Checked = True Then
            chkcontado = 1
        Else : chkcontado = 0
        End If
        Dim chkagrupado As Byte
        chkagrupado = 0
        Dim chkclientes As Byte
        If RadioButton1.Checked = True Then
            chkclientes = 0
        Else : chkclientes = 1
        End If
        Dim chkproductos As Byte
        If RadioButton5.Checked = True Then
            chkproductos = 0
        Else : chkproductos = 1
        End If

        Ver = New VerInformes()
        reporte = New Reportes.infControlContadores

        reporte.SetDataSource(informe.infControlContadores(Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte


        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub


#End Region

#Region "MSC"

    ''''''''''''''''ARMAR CONDICION'''''''''''''''''''

    Private Sub ArmarCondicion()
        condiciones = ""
        If txtNumSucursalDesde.Text.Length <> 0 And txtNumSucursalHasta.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & txtNumSucursalDesde.Text.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & txtNumSucursalHasta.Text.Replace("'", "''") & "' "
        End If
        If txtNumSucursalDesde.Text.Length <> 0 And txtNumSucursalHasta.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & txtNumSucursalDesde.Text.Replace("'", "''") & "'"
        End If
        If txtNumSucursalDesde.Text.Length = 0 And txtNumSucursalHasta.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & txtNumSucursalHasta.Text.Replace("'", "''") & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condiciones = condiciones & "AND PRO.NUMPROVEEDOR >= '" & TextBox3.Text.Replace("'", "''") & "' AND PRO.NUMPROVEEDOR <= '" & TextBox4.Text.Replace("'", "''") & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condiciones = condiciones & "AND PRO.NUMPROVEEDOR >= '" & TextBox3.Text.Replace("'", "''") & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condiciones = condiciones & "AND PRO.NUMPROVEEDOR <= '" & TextBox4.Text.Replace("'", "''") & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND C.NUMCOMPRA >= '" & TextBox7.Text.Replace("'", "''") & "' AND C.NUMCOMPRA <= '" & TextBox8.Text.Replace("'", "''") & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND C.NUMCOMPRA >= '" & TextBox7.Text.Replace("'", "''") & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND C.NUMCOMPRA <= '" & TextBox8.Text.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & TextBox5.Text.Replace("'", "''") & "' AND T.NUMTIPOCOMPRO <= '" & TextBox6.Text.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & TextBox5.Text.Replace("'", "''") & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & TextBox6.Text.Replace("'", "''") & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & TextBox9.Text.Replace("'", "''") & "' AND M.NUMMONEDA <= '" & TextBox10.Text.Replace("'", "''") & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & TextBox9.Text.Replace("'", "''") & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA <= '" & TextBox10.Text.Replace("'", "''") & "' "
        End If

        If RadioButton3.Checked = True Then
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                condiciones = condiciones & " AND C.FECHACOMPRA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
            End If
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
                condiciones = condiciones & " AND  C.FECHACOMPRA  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) "
            End If
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
                condiciones = condiciones & " AND C.FECHACOMPRA   <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
            End If
        Else
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                condiciones = condiciones & " AND CAST(CONVERT(VARCHAR(10), C.FECGRA, 103) AS DATETIME) BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
            End If
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
                condiciones = condiciones & " AND CAST(CONVERT(VARCHAR(10), C.FECGRA, 103) AS DATETIME) >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) "
            End If
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
                condiciones = condiciones & " AND CAST(CONVERT(VARCHAR(10), C.FECGRA, 103) AS DATETIME) <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "

            End If

        End If

        'FORMA DE PAGO
        If FlatRadioButton1.Checked = False Then
            If FlatRadioButton2.Checked = True Then
                condiciones = condiciones & " AND ISNULL(C.MODALIDADPAGO, 0) = 0"
            ElseIf FlatRadioButton3.Checked = True Then
                condiciones = condiciones & " AND ISNULL(C.MODALIDADPAGO, 0) = 1"
            End If
        End If
    End Sub

    Private Sub ArmarCondicion2()
        condiciones = ""
        If txtSucursalDesde.Text.Length <> 0 And txtSucursalHasta.Text.Length <> 0 Then
            condiciones = condiciones & " AND SC.CODSUCURSALCOB >= " & txtSucursalDesde.Tag & " AND SC.CODSUCURSALCOB <= " & txtSucursalHasta.Tag & " "
        End If
        If txtSucursalDesde.Text.Length <> 0 And txtSucursalHasta.Text.Length = 0 Then
            condiciones = condiciones & " AND SC.CODSUCURSALCOB >= " & txtSucursalDesde.Tag & ""
        End If
        If txtSucursalDesde.Text.Length = 0 And txtSucursalHasta.Text.Length <> 0 Then
            condiciones = condiciones & " AND SC.CODSUCURSALCOB <= " & txtSucursalHasta.Tag & " "
        End If


        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND CAST(CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS DATETIME) BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND CAST(CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS DATETIME) >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND CAST(CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS DATETIME) <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "

        End If


    End Sub


#End Region

#Region "VALIDACIONES"

    '''''''''''''''''''VALIDACIONES''''''''''''''''''''''

    Function Validaciones() As Boolean
        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            If txtNumSucursalDesde.Text > txtNumSucursalHasta.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                txtNumSucursalHasta.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If
        If TextBox19.Text.Trim = "" Then
            Principal.Mensaje("Debe ingresar una moneda para el informe")
            TextBox19.Focus()
            Return False
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Principal.Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        Else
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                If Fecha2.FechaDate < Fecha1.FechaDate Then
                    Principal.Mensaje("La fecha desde debe ser Menor")
                    Fecha2.Focus()
                    Return False
                End If
            End If
            Return True
        End If
    End Function

    Private Sub MonedaPredeterminada()
        Try
            Dim dt3 As New DataTable
            dt3 = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")

            TextBox19.Tag = dt3.Rows(0).Item("CODMONEDA")
            TextBox19.Text = dt3.Rows(0).Item("NUMMONEDA")
            Label12.Text = dt3.Rows(0).Item("DESMONEDA")

            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then
                Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim dt3 As New DataTable
            dt3 = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dt3.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
            TxtMoneda1.Text = ""
        Finally
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try

    End Sub

    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else : TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else : canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

#End Region

#Region "COMBO BOX"

    ''''''''''''''''''''COMBOBOX'''''''''''''''''''''

    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("FECHA")
        ComboBox1.Items.Add("PROVEEDOR")
        ComboBox1.Items.Add("COMPROBANTE")
        ComboBox1.Items.Add("PRODUCTO")
        ComboBox1.Sorted = True
    End Sub
    Private Sub cargarcombobox2()
        ComboBox2.Items.Add("FECHA")
        ComboBox2.Items.Add("PROVEEDOR")
        ComboBox2.Items.Add("COMPROBANTE")
        ComboBox2.Items.Add("PRODUCTO")
        ComboBox2.Sorted = True
    End Sub
    Private Sub cargarcombobox3()
        ComboBox3.Items.Add("FECHA")
        ComboBox3.Items.Add("PROVEEDOR")
        ComboBox3.Items.Add("COMPROBANTE")
        ComboBox3.Items.Add("PRODUCTO")
        ComboBox3.Sorted = True
    End Sub
    Private Sub cargarcombobox4()
        ComboBox4.Items.Add("FECHA")
        ComboBox4.Items.Add("PROVEEDOR")
        ComboBox4.Items.Add("COMPROBANTE")
        ComboBox4.Items.Add("PRODUCTO")
        ComboBox4.Sorted = True
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox1.Text.Trim.Length = 0 Then
            Principal.Mensaje("Debe empezar en el Criterio 1")
            ComboBox2.Items.Clear()
            cargarcombobox2()
            ComboBox1.Focus()
        Else
            If ComboBox2.Text = ComboBox1.Text Then
                ComboBox2.SelectedIndex = -1
            End If
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If ComboBox2.Text.Trim.Length = 0 Then
            Principal.Mensaje("Debe empezar por el Criterio 1, 2,...")
            ComboBox3.Items.Clear()
            cargarcombobox3()
            ComboBox2.Focus()
        Else
            If ComboBox3.Text = ComboBox1.Text Or ComboBox3.Text = ComboBox2.Text Then
                ComboBox3.SelectedIndex = -1
            End If
        End If
    End Sub

#End Region
End Class
End Namespace
