Namespace Stock
''' <summary>
''' Report screen of a summary by ledger account (Informes > Ajustes, Transferencias and Compras >
''' Resumen por Cuenta Contable): the ranges of branch, date and account, and the report currency
''' with its rate. Mostrar shows Informes.InfResumenCuenta for the kind of movement that each
''' screen names (RangoResumenAjusteCuenta, RangoResumenTransferenciaCuenta, RangoResumenCompraCuenta).
''' </summary>
Partial Public Class RangoResumenCuenta
    Inherits System.Windows.Forms.Form

    Private ReadOnly movimiento As String
    Private condiciones As String = ""
    Private canDecimales As Integer

    Protected Sub New(ByVal movimiento As String)
        InitializeComponent()
        Me.movimiento = movimiento
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Limpiar()
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    Private Sub Limpiar()
        TextBox1.Text = "" : TextBox2.Text = "" : Label2.Text = "" : Label4.Text = ""
        TxtConta1.Reset = True : TxtConta2.Reset = True
        Fecha1.Text = ""
        Fecha2.Text = Today.ToShortDateString
        MonedaPredeterminada()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            Resumen()
        End If
    End Sub

    ''' <summary>A reversed range, or a report with no currency or rate, is not shown.</summary>
    Private Function Validaciones() As Boolean
        For Each mensaje As String In {funcion.validacion_rango_informe(TextBox1, TextBox2), Fecha1.Mensaje, Fecha2.Mensaje}
            If mensaje <> "0" Then
                Principal.Mensaje(mensaje)
                Return False
            End If
        Next
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" AndAlso Fecha2.FechaDate < Fecha1.FechaDate Then
            Principal.Mensaje("La fecha desde debe ser Menor")
            Return False
        End If
        If TextBox13.Text.Trim = "" Or TxtMoneda1.Text.Trim = "" Then
            Principal.Mensaje("Debe ingresar una moneda y su cotizacion para el informe")
            Return False
        End If
        Return True
    End Function

    ''' <summary>The ranges on the branch (S), the document's date (MV.FECHA) and the account (PL).</summary>
    Private Sub ArmarCondicion()
        condiciones = funcion.armar_condiciones_informe("", "S.NUMSUCURSAL", TextBox1, TextBox2, 10, 0)
        If Fecha1.FechaCadena <> "" Then condiciones &= " AND MV.FECHA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        If Fecha2.FechaCadena <> "" Then condiciones &= " AND MV.FECHA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        If Val(TxtConta1.Cuenta) <> 0 Then condiciones &= " AND PL.NUMPLANCUENTA >= " & TxtConta1.Cuenta & " "
        If Val(TxtConta2.Cuenta) <> 0 Then condiciones &= " AND PL.NUMPLANCUENTA <= " & TxtConta2.Cuenta & " "
    End Sub

    Private Sub Resumen()
        Ver = New VerInformes
        reporte = If(movimiento = "AJUSTE", New Reportes.infResumenAjusteCuenta, If(movimiento = "TRANSFERENCIA", CObj(New Reportes.infResumenTransferenciaCuenta),
                     New Reportes.infResumenCompraCuenta))
        reporte.SetDataSource(informe.InfResumenCuenta(movimiento, TextBox13.Tag, Label10.Text, TxtMoneda1.Text, canDecimales, Fecha1.FechaCadena, Fecha2.FechaCadena,
                                                       Label2.Text, Label4.Text, condiciones))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox1, Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox2, Label4, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>A currency typed by its number: its description, decimals and the rate of the date Hasta.</summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim = "" Then
            MonedaPredeterminada()
        Else
            TextBox13.Tag = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text.Trim, CStr(EmpCodigo))
            Label10.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text.Trim, EmpCodigo)
            MonedaCotizacion()
        End If
    End Sub

    Private Sub MonedaPredeterminada()
        Dim moneda As DataTable = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
        If moneda.Rows.Count = 0 Then
            Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            Return
        End If
        TextBox13.Tag = moneda.Rows(0)("CODMONEDA")
        TextBox13.Text = moneda.Rows(0)("NUMMONEDA")
        Label10.Text = moneda.Rows(0)("DESMONEDA")
        MonedaCotizacion()
    End Sub

    ''' <summary>The selling rate of the currency on the date Hasta, and its decimals.</summary>
    Private Sub MonedaCotizacion()
        Dim cotizacion As DataTable = funcion.Moneda_Cotizacion(EmpCodigo, CLng(Val(TextBox13.Tag & "")), Fecha2.FechaCadena).Tables("Table")
        TxtMoneda1.Text = ""
        If cotizacion.Rows.Count > 0 Then TxtMoneda1.TextoSQL(cotizacion.Rows(0)("COTIZACION1VENTA"))
        If TxtMoneda1.Text = "" Then Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
        canDecimales = If(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox13.Tag & "", EmpCodigo) = "0", 0, CANDECIMALESIMPORTE)
    End Sub

End Class
End Namespace
