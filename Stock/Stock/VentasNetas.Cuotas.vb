Option Compare Text

Imports System
Imports System.Windows.Forms
Imports System.Drawing.Bitmap
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports BD.mCN
Imports Funcion
Imports FacturacionElectronica.FnFE
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlTypes
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports FacturacionElectronica

Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form

    'detalle forma de pago
    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function

    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
            Exit Function
        End If
        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
            Exit Function
        End If
        MakeDataSetCobranza()
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        MakeTotalesCobranza()
    End Function

    Private Function GeneraCuotas()
        myDataSet2 = New DataSet()
        MakeTableFpago()
        Limpiardetallepago()
        'generacion de cuotas
        Dim I As Integer
        Dim LineaCuota As Integer
        Dim LineaVencimiento As Date
        Dim importe As Decimal
        Dim totalFactura As Decimal
        Dim ii As Decimal
        LineaCuota = NumericUpDown1.Value
        LineaVencimiento = TextBox22.Text
        Linea_2 = 0
        EstadoDetalle2 = 0
        If LineaCuota = 0 Then
            importe = TxtMoneda12.Text
        Else
            totalFactura = TxtMoneda12.Text
            importe = Math.Round(totalFactura / LineaCuota, canDecimales)
        End If

        If LineaCuota = 0 Then
            For I = 0 To LineaCuota
                TxtMoneda16.Text = I
                TxtMoneda13.Text = importe
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = LineaVencimiento
                LineaVencimiento = LineaVencimiento.AddDays(frecuencia)
                ii = ii + importe
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            For I = 1 To LineaCuota
                TxtMoneda16.Text = I
                TxtMoneda13.Text = importe
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = LineaVencimiento
                LineaVencimiento = LineaVencimiento.AddDays(frecuencia)
                ii = ii + importe
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = LineaCuota
        End If
        If ii > 0 Then
            Dim TotFactura As Decimal
            TotFactura = TxtMoneda12.Text
            If ii <> TotFactura Then
                If ii > TotFactura Then
                    ' hay que quitarle
                    importe = detCobranza.Rows(LineaCuota - 1).Item("Importe")
                    TxtMoneda13.Text = importe - (ii - TotFactura)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(LineaCuota - 1).Item("Importe") = TxtMoneda13.Text
                Else
                    ' hay que sumarle
                    importe = detCobranza.Rows(LineaCuota - 1).Item("Importe")
                    TxtMoneda13.Text = importe + (TotFactura - ii)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0).Item("Importe") = TxtMoneda13.Text
                End If
                ii = 0
                For I = 1 To LineaCuota
                    importe = detCobranza.Rows(I - 1).Item("Importe")
                    ii = ii + importe
                Next
            End If
        End If
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        TxtMoneda14.Text = ii
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function

    Private Sub TextBox25_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' VALIDA TECLA ENTER
        If Tecla = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            btAceptar.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim FiltroNumerico As Object

        FiltroNumerico = "0123456789" & vbCr & Chr(8)
        If InStr(FiltroNumerico, Chr(Tecla)) = 0 Then
            Tecla = 0
            ' 48 - 57 Sólo números 08 Borrar 13 Enter
        Else
            If Tecla = 13 Then
                TextBox22.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DgCuotas_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        If Not Me.cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim myDataGrid As DataGrid = CType(sender, DataGrid)
            ' Obtiene la información referida a la posicion del mouse.
            Dim hti As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas.Item(hti.Row, 0)
            DgCuotas.Select(hti.Row)
            CargarLinea2()
        Catch
        Finally
        End Try
    End Sub

    Private Sub CargarLinea2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub

    Private Sub txtmoneda16_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TxtMoneda13.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox25.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btAceptar_Click(sender As Object, e As System.EventArgs) Handles btAceptar.Click
        CargarFormaPago = 3
        Dim cantcuota As Integer
        Dim totCuota As Decimal
        Dim totFact As Decimal
        cantcuota = detCobranza.Rows.Count
        If detCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If
        totCuota = TxtMoneda14.Text
        totFact = TxtMoneda12.Text
        If totCuota <> totFact Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If
        If CargarFormaPago = 3 Then
            Panel1.Visible = False
            HabilitarPaneles()
        End If
    End Sub

    Private Sub btCancelar_Click(sender As Object, e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Panel1.Visible = False
        HabilitarPaneles()
        If Me.cmdGrabar.Text = "&Grabar" Then
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End If
        EstadoDetalle2 = 0
    End Sub

    Private Sub RadioButton2_Click(sender As Object, e As System.EventArgs) Handles RadioButton2.Click
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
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

    Private Sub TextBox5_Validated(sender As Object, e As System.EventArgs) Handles TextBox5.Validated
        Dim Auxi As Long
        Dim AuxNumDoc As Long
        Dim codvendedor_1 As Long
        Dim codvendedor_2 As Long

        If Me.cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        If TextBox5.Text = "" Then
            Mensaje("La fecha del comprobante no puede quedar en blanco")
            TextBox5.Focus()
        End If

        If IsDate(TextBox5.Text) = True Then

            TextBox5.Text = CDate(TextBox5.Text)

            AuxNumDoc = TextBox3.Tag
            codvendedor_1 = sentFuncion.Validar_Tabla("codcomprobante", "tipocomprobante", "numtipocompro", "CON", Principal.EmpCodigo, True)
            codvendedor_2 = sentFuncion.Validar_Tabla("codcomprobante", "tipocomprobante", "numtipocompro", "CRE", Principal.EmpCodigo, True)
            numcompro = "CON"
            If TextBox3.Text = "CON" Or TextBox3.Text = "CRE" Then
                Auxi = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text & "' AND ESTADO <> 5 and (codcomprobante= " & codvendedor_1 & " or codcomprobante= " & codvendedor_2 & ")", True)
            Else
                Auxi = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text & "' AND codsucursal = " & TextBox17.Tag & " AND ESTADO <> 5 and codcomprobante= " & TextBox3.Tag & " ", True)
            End If

            If Auxi > 0 Then
                TextBox1.Text = Auxi
                If Me.cmdGrabar.Enabled = True Then
                    Mensaje("Comprobante ya Existe..!!!")
                End If
                HabilitarBotones()
                AsignarDataBindsBuscar(TextBox1.Text)
                CargarDatos = True
                CargarDetalle()
                saldocliente()
            End If
        Else
            Mensaje("La fecha introducida no es válida")
        End If

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub rbCotizacion1Compra_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Not Me.cmdGrabar.Enabled Then
            Exit Sub
        End If
        TxtMoneda1.Text = rbCotizacion1Compra.Tag
        TxtMoneda1.TextoText(TxtMoneda1.Text)
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Not Me.cmdGrabar.Enabled Then
            Exit Sub
        End If
        TxtMoneda1.Text = rbCotizacion1Venta.Tag
        TxtMoneda1.TextoText(TxtMoneda1.Text)
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Not Me.cmdGrabar.Enabled Then
            Exit Sub
        End If
        TxtMoneda2.Text = rbCotizacion2Compra.Tag
        TxtMoneda2.TextoText(TxtMoneda2.Text)
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Not Me.cmdGrabar.Enabled Then
            Exit Sub
        End If
        TxtMoneda2.Text = rbCotizacion2Venta.Tag
        TxtMoneda2.TextoText(TxtMoneda2.Text)
    End Sub

    Private Sub TextBox22_Validated(sender As Object, e As System.EventArgs) Handles TextBox22.Validated


        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If IsDate(TextBox22.Text) = True Then
            If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
                Exit Sub
            End If
            If NumericUpDown1.Value < 0 Then
                Mensaje("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()
            End If
            GeneraCuotas()
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox22.Focus()
        End If
    End Sub

    Private Sub MakeTotalesCobranza()
        Dim suma As Decimal
        Dim i As Integer
        Dim imp1 As Decimal
        Dim imp2 As Decimal
        For i = 1 To detCobranza.Rows.Count
            Dim impo As Decimal = detCobranza.Rows(i - 1).Item("Importe")
            suma = suma + impo
        Next
        TxtMoneda14.Text = suma
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        imp1 = TxtMoneda14.Text
        imp2 = TxtMoneda12.Text
        If imp1 <> imp2 Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If
    End Sub

    Private Sub MakeTotalesCobranza2()
        Dim i As Integer
        Dim impo As Decimal
        For i = 1 To detCobranza.Rows.Count
            impo += detCobranza.Rows(i - 1).Item("Importe")
        Next
        TxtMoneda14.Text = impo
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

    Private Sub TxtMoneda13_TextChanged(sender As Object, e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub

    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        Panel2.Enabled = True
    End Sub

    Private Sub TextBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            TxtMoneda17.Focus()
        End If
        If Tecla = 42 Then
            Call MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then ' Si se aprieta Escape el código y título son 0.
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            Tecla = 0
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub

    Private Sub TextBox7_Validated(sender As Object, e As System.EventArgs) Handles TextBox7.Validated

        ' Validación de código de vendedor
        ' --------------------------------

        If TextBox7.Text = "70" And TextBox3.Text = "CRE" Then
            Mensaje("Debe solicitar el cambio de vendedor asignado a este cliente.")
            Nuevo()
            Exit Sub
        End If



        If Me.cmdGrabar.Enabled = True AndAlso (Me.cmdGrabar.Text = "&Grabar") Then

            TextBox7.Text = TextBox7.Text.ToUpper
            Label29.Text = ""
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo, True)
            If TextBox7.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
                Exit Sub
            Else
                ' Valida que el vendedor de este cliente no se encuentre de baja
                Dim VendedorActivo As Integer = 0
                VendedorActivo = sentFuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, Principal.EmpCodigo, True)

                If VendedorActivo = 1 Then
                    Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                    Nuevo()
                    Exit Sub
                End If

                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo, True)

            End If

        End If

    End Sub

    Private Sub CheckBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then

        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then
            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If

    End Sub

    Private Sub TextBox8_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox8.TextChanged

        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True

        Else
            CheckBox1.Checked = False
        End If

    End Sub

    Private Sub TxtMoneda17_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox18.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    '  RADIOBUTONS DE IVA
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton3.CheckedChanged

        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then

            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If Me.cmdGrabar.Enabled = True And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If

        End If

    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then

            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If Me.cmdGrabar.Enabled = True And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If

        End If
    End Sub

    '  RADIOBUTONS DE FORMAS DE PAGO
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                Call LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
            End If
        End If
    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox11.TextChanged

        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If

    End Sub

    Private Sub TextBox13_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox13.TextChanged

        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

    End Sub

    Private Sub GroupBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TxtMoneda14.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
