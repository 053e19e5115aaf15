Namespace Stock
''' <summary>
''' The header members this branch sale screen calls and its files do not hold, as its copies
''' (VentasLX, VentasManual, VentasFarmacia) hold them: a new sale, a saved one opened for a change,
''' the customer box's state, and the second company's database its product search names.
''' </summary>
Partial Public Class VentasSucursal

    ''' <summary>The second company's database (Total2.xml), as Principal.CONEXION_2 reads it.</summary>
    Private ReadOnly Property SERVIDOR_2 As BD2.ABD2
        Get
            Return New BD2.ABD2
        End Get
    End Property

    Public Sub HabilitarCliente(ByVal _estado As Boolean)
        TextBox2.Enabled = _estado
    End Sub

    ''' <summary>
    ''' An empty sale on the user's branch, as VentasLX starts one: its defaults (branch, user, date,
    ''' VAT, currency, condition "1", voucher "FAC"), the date first, which TextBox3_Validated reads.
    ''' </summary>
    Private Sub Nuevo()
        HabilitarCliente(True)
        limpiar()
        limpiarDetalle()
        If Principal.SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
            txtNumSucursal.Tag = Principal.SucCodigo
        Else
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)
            txtNumSucursal.Tag = Principal.SucCodigoPertenece
            txtNumSucursal.ReadOnly = True
        End If
        lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, Principal.EmpCodigo)
        codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, Principal.EmpCodigo)
        If numSucursalPertenece = 0 Then numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        Label50.Text = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Principal.UsuCodigo, Principal.EmpCodigo)
        CargarVentasConfig()
        TxtMoneda4.ReadOnly = (ModificaPrecio = 0)
        If TextBox5.Text = "" Then TextBox5.Text = sentFuncion.FunFechaServidor()
        IvaPredeterminado()
        MonedaPredeterminadaDetalle()
        TextBox24.Text = "1"
        TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)
        Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)
        TextBox24_Validated(Nothing, Nothing)
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0
        Estado = 0
        TextBox11.Text = 1
        TextBox13.Text = 0
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False
        TextBox3.Text = "FAC"
        TextBox3.Tag = Principal.funcion.Validar_Tabla("RANGOCOMPROBANTE", "VENTASCONFIG", "CODCONFIG", "1", Principal.EmpCodigo)
        TextBox3_Validated(Nothing, Nothing)
        TextBox3.Focus()
    End Sub

    ''' <summary>The sale on screen opened for a change, unless collections are applied to it.</summary>
    Private Sub Modificar()
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & CLng(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If
        Dim f As New frmMensaje
        f.lblMensaje.Text = "Desea modificar el Comprobante"
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&GrabarMod."
        End If
        f.Dispose()
    End Sub

End Class
End Namespace
