' Resolves typed codes on a form's filter fields to their descriptions and shows any lookup
' message through Mensaje. The currency field also drives currency setup. When it is left empty,
' the default currency is loaded. Otherwise the decimal settings and the selling exchange rate for
' the Fecha2 date are refreshed. The currency code travels in txtNumSucursalDesde9.Tag, so
' DecimalMoneda and MonedaCotizacion rely on that Tag being filled first.
Imports WinPopup.WinPopup
Imports System.Windows.Forms.DateTimePickerFormat


Namespace Stock
Partial Public Class ControlEnvioRemisión
    Inherits MetroFramework.Forms.MetroForm


    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label5, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label15, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub


    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Shows whatever message the date control produced during its own validation.
    ''' </summary>
    Private Sub Fecha1_Validated(sender As Object, e As EventArgs)
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(sender As Object, e As EventArgs)
        Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub txtNumSucursalDesde9_Validated(sender As Object, e As EventArgs) Handles txtNumSucursalDesde9.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, txtNumSucursalDesde9, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' An empty code means the user cleared the field, so a default currency is loaded instead
        ' of refreshing settings for nothing.
        If (txtNumSucursalDesde9.Text = "") Then

            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If


    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim Ds As New DataTable
            Ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' Tag keeps the internal CODMONEDA key used by later lookups, while Text shows the
            ' user-facing NUMMONEDA of the first returned row.
            txtNumSucursalDesde9.Tag = Ds.Rows(0)("CODMONEDA")
            txtNumSucursalDesde9.Text = Ds.Rows(0)("NUMMONEDA")
            Label12.Text = Ds.Rows(0)("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception

        Finally
            ' Finally also runs when the query returned no rows and Rows(0) threw, so an empty
            ' field here means no default currency was found.
            If txtNumSucursalDesde9.Text = "" Then

                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try


            Dim DS As New DataTable

            ' If Tag is empty, CLng throws, and the catch clears the rate so the prompt below
            ' appears.
            DS = funcion.Moneda_Cotizacion(EmpCodigo, CLng(txtNumSucursalDesde9.Tag), Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(DS.Rows(0)("COTIZACION1VENTA"))

        Catch ex As Exception
            TxtMoneda1.Text = ""

        Finally
            ' A missing rate and a rate of zero are both treated as no rate loaded.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub DecimalMoneda()
        ' Sets two separate values: the rate box's decimals come from the company-wide flag, and
        ' canDecimales comes from the currency's DECIMALES column.
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0

        Else

            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE

        End If
        ' Only the exact text "0" disables decimals; any other value gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", txtNumSucursalDesde9.Tag, EmpCodigo) = "0" Then
            canDecimales = 0

        Else
            canDecimales = CANDECIMALESIMPORTE

        End If
    End Sub

    Private Sub FlatCheckBox1_Click(sender As Object, e As EventArgs) Handles FlatCheckBox1.Click
        If FlatCheckBox1.Checked = True Then
            DateTimePicker1.Enabled = True
            DateTimePicker2.Enabled = True
        Else
            DateTimePicker1.Enabled = False
            DateTimePicker2.Enabled = False
        End If
    End Sub

    Private Sub FlatRadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles FlatRadioButton4.CheckedChanged

    End Sub

    Private Sub Fecha1_TextChanged(sender As Object, e As EventArgs) Handles Fecha1.TextChanged

    End Sub
End Class
End Namespace
