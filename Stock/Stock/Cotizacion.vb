Namespace Stock
''' <summary>
''' The exchange rates of each currency (Archivos > Tablas > Cotización de Monedas), on
''' sentCotizacion.Cotizacion: one row per currency and day (dd/mm/yyyy) with the sale and
''' collection rates and those of the tax authority (SET, with decimals: 7.300,50). Grabar changes
''' the day's row when there is one and adds it otherwise; a row picked in the grid comes into the
''' fields.
''' </summary>
Partial Public Class Cotizacion

    Private ReadOnly datosCotizacion As New sentCotizacion.Cotizacion

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo Stock"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub

    Private ReadOnly Property Moneda() As Integer
        Get
            Return CInt(Val(ComboBox1.SelectedValue))
        End Get
    End Property

    Private Sub Cotizacion_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        ComboBox1.DisplayMember = "DESMONEDA"
        ComboBox1.ValueMember = "CODMONEDA"
        ComboBox1.DataSource = New sentMonedas.Monedas().ComBoMonedas(EmpCodigo).Tables(0)
        Limpiar()
    End Sub

    Private Sub Limpiar()
        TextBox1.Text = Date.Today.ToString("dd/MM/yyyy")
        For Each caja As TextBox In {TextBox2, TextBox3, TextBox4, TextBox5}
            caja.Text = ""
        Next
        dgdatos.DataSource = If(Moneda = 0, Nothing, datosCotizacion.CargarCotizacion(EmpCodigo, Moneda, CInt(Val(CANDECIMALESIMPORTE))).Tables(0))
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.DataSource IsNot Nothing Then Limpiar()
    End Sub

    Private Sub dgdatos_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgdatos.CellClick
        If e.RowIndex < 0 Then Exit Sub
        Dim fila As DataRowView = CType(dgdatos.Rows(e.RowIndex).DataBoundItem, DataRowView)
        TextBox1.Text = fila("FECHAMOVIMIENTO").ToString
        TextBox2.Text = fila("FACTORVENTA").ToString.Trim
        TextBox3.Text = fila("FACTORCOBRO").ToString.Trim
        TextBox4.Text = fila("FACTORVENTASET").ToString.Trim.Replace(".", ",")
        TextBox5.Text = fila("FACTORCOBROSET").ToString.Trim.Replace(".", ",")
    End Sub

    ''' <summary>The date as the rows keep it, dd/mm/yyyy; Nothing when it is not a date.</summary>
    Private Function FechaMovimiento() As String
        Dim fecha As Date
        If Not Date.TryParseExact(TextBox1.Text.Trim, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, fecha) Then Return Nothing
        Return fecha.ToString("dd/MM/yyyy")
    End Function

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click
        Dim fecha As String = FechaMovimiento()
        If Moneda = 0 Then
            Mensaje("Seleccione una Moneda")
            Exit Sub
        End If
        If fecha Is Nothing Then
            Mensaje("Fecha no valida")
            TextBox1.Focus()
            Exit Sub
        End If
        If Val(TextBox2.Text) = 0 OrElse Val(TextBox3.Text) = 0 Then
            Mensaje("Ingrese la Cotización")
            TextBox2.Focus()
            Exit Sub
        End If
        Dim venta As Long = CLng(Val(TextBox2.Text))
        Dim cobro As Long = CLng(Val(TextBox3.Text))
        Dim ventaSET As String = If(TextBox4.Text.Trim = "", "0", TextBox4.Text.Trim)
        Dim cobroSET As String = If(TextBox5.Text.Trim = "", "0", TextBox5.Text.Trim)
        If datosCotizacion.ExisteCotizacionDeHoy(fecha, Moneda, EmpCodigo) Then
            If datosCotizacion.Modificar(fecha, Moneda, UsuCodigo, EmpCodigo, venta, cobro, ventaSET, cobroSET) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro no se ha modificado")
            End If
        Else
            Try
                datosCotizacion.Insertar(fecha, Moneda, UsuCodigo, EmpCodigo, venta, cobro, ventaSET, cobroSET)
                Mensaje("Registro guardado correctamente")
            Catch ex As SqlClient.SqlException
                Mensaje("El registro no se ha guardado")
            End Try
        End If
        Limpiar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click
        Dim fecha As String = FechaMovimiento()
        If Moneda = 0 OrElse fecha Is Nothing Then Exit Sub
        Using msg As New frmMensaje
            msg.lblMensaje.Text = "Esta seguro de eliminar la cotización del " & fecha & "?"
            If msg.ShowDialog() <> DialogResult.Yes Then Exit Sub
        End Using
        Mensaje(If(datosCotizacion.Eliminar(fecha, Moneda, EmpCodigo), "Registro Eliminado", "Registro no fue Eliminado"))
        Limpiar()
    End Sub
End Class
End Namespace
