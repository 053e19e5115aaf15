Namespace Stock
Partial Public Class RevertirEstadistico

    ''' <summary>The conditions that ArmarCondicion builds (on sales, purchases, the supplier or laboratory range) and the order.</summary>
    Dim condiciones, condicionesVentas, condicionesCompras, _Cond As String
    ''' <summary>The decimals of the chosen currency.</summary>
    Dim canDecimales As Integer

    ''' <summary>The screen's start: the order criteria, the default currency and its rate; its buttons, boxes and criteria joined to their handlers.</summary>
    Private Sub RevertirEstadistico_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler cmdGenerar.Click, AddressOf cmdGenerar_Click
        AddHandler cmdLimpiar1.Click, AddressOf cmdLimpiar1_Click
        AddHandler cmdLimpiar2.Click, AddressOf cmdLimpiar2_Click
        AddHandler cmdLimpiar3.Click, AddressOf cmdLimpiar3_Click
        AddHandler cmdLimpiar4.Click, AddressOf cmdLimpiar4_Click
        AddHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
        AddHandler ComboBox3.SelectedIndexChanged, AddressOf ComboBox3_SelectedIndexChanged
        AddHandler ComboBox4.SelectedIndexChanged, AddressOf ComboBox4_SelectedIndexChanged
        AddHandler CheckBox1.CheckedChanged, AddressOf CheckBox1_CheckedChanged
        AddHandler txtNumSucursalDesde.GotFocus, AddressOf _GotFocus
        AddHandler txtNumSucursalHasta.GotFocus, AddressOf _GotFocus
        cargarcombobox1() : cargarcombobox2() : cargarcombobox3() : cargarcombobox4()
        MonedaPredeterminada()
    End Sub

    ''' <summary>
    ''' Reverts the statistics generated for the screen's dates (their start and end) of the suppliers, or
    ''' laboratories when Laboratorio is checked (TIPOPROVEEDOR 1), of the range: each is deleted with its lines
    ''' (SentEstadistico.RevertirEstadisticosComprasVentas).
    ''' </summary>
    Private Sub GenerarEstadistico()
        If Validaciones() = False Then Exit Sub
        ArmarCondicion()
        Dim estadisticos As DataTable = funcion.Tabla_Parametros("SELECT CODESTADISTICO FROM ESTADISTICO WHERE CODEMPRESA = @EMPRESA AND TIPOPROVEEDOR = @TIPO " &
            "AND (@DESDE = '' OR FECHAINICIO = CAST(@DESDE AS DATETIME)) AND (@HASTA = '' OR FECHAFIN = CAST(@HASTA AS DATETIME)) " &
            "AND (@PDESDE = 0 OR CODPROVEEDOR >= @PDESDE) AND (@PHASTA = 0 OR CODPROVEEDOR <= @PHASTA)",
            "@EMPRESA", Principal.EmpCodigo, "@TIPO", If(CheckBox1.Checked, 1, 0), "@DESDE", Fecha1.FechaCadena, "@HASTA", Fecha2.FechaCadena,
            "@PDESDE", CLng(Val(txtNumSucursalDesde.Tag & "")), "@PHASTA", CLng(Val(txtNumSucursalHasta.Tag & "")))
        Dim estadistico As New SentEstadistico.SentEstadistico
        For Each fila As DataRow In estadisticos.Rows
            estadistico.RevertirEstadisticosComprasVentas(CStr(fila("CODESTADISTICO")), Fecha1.FechaCadena, Fecha2.FechaCadena, condicionesCompras, condicionesVentas,
                txtNumSucursalDesde.Text, txtNumSucursalHasta.Text, _Cond, lblDescripSucursalDesde.Text, If(CheckBox1.Checked, "1", "0"), CStr(Principal.EmpCodigo),
                CStr(Principal.SucCodigo), CStr(Principal.UsuCodigo), Principal.IpMaquina, "", New DataTable, CLng(Val(txtNumSucursalDesde.Tag & "")))
        Next
        Principal.Mensaje("Estadísticos revertidos: " & estadisticos.Rows.Count)
    End Sub

End Class
End Namespace
