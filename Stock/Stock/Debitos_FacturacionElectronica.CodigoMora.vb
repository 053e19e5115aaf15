' Handles keyboard entry and validation for the mora charge line. Keys typed into the product code
' box are filtered against StringCadena, and '*' opens a product search. Enter moves focus from
' the code box to the price, then to the net amount, then to btnconfirmarmora. Validating the code
' box resolves the barcode to a product key kept in its Tag, which must match the mora product set
' in VENTASCONFIG. Validating the price then uses that Tag to split the price into net amount and
' tax.
Imports FirmaDigital.CertificadosHelper
Imports FirmaDigital.XmlDsigFirmadorTiempo
Imports FacturacionElectronica
Imports FirmaDigital
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

#Region "VARIABLES"

#End Region
#Region "MORA"

    ''' <summary>
    ''' Characters not found in StringCadena become 0 and are swallowed at the end; accepted keys
    ''' then get the special handling below.
    ''' </summary>
    Private Sub txtcodigomora_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtcodigomora.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter only arrives here if StringCadena contains the carriage-return character;
            ' otherwise the filter above has already swallowed it.
            If KeyAscii = Keys.Enter Then
                TxtMoneda205.Focus()
                e.Handled = True
            End If
            ' '+' is swallowed only while txtCliente is editable; otherwise it passes through as
            ' ordinary text.
            If KeyAscii = 43 And txtCliente.ReadOnly = False Then ' +
                KeyAscii = 0
            End If

            If KeyAscii = 42 And txtCliente.ReadOnly = False Then '*
                Buscar_Tabla_Ultimo("PRODUCTOS", "LTRIM(RTRIM(ISNULL(DESPRODUCTO,'XX')))", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "")
                ' The search leaves the chosen key in Campo_clave_tablas; 0 means nothing was
                ' picked, so the code, Tag and description are cleared rather than left stale.
                If Campo_clave_tablas = 0 Then
                    txtcodigomora.Tag = 0
                    txtcodigomora.Text = ""
                    txtdescripcionmora.Text = ""
                Else
                    ' The box shows the barcode while Tag holds the product key;
                    ' txtcodigomora_Validated trusts a non-zero Tag and skips its barcode lookup.
                    txtcodigomora.Tag = Campo_clave_tablas
                    txtcodigomora.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
                    txtdescripcionmora.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(ISNULL(DESPRODUCTO,'XX')))", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda205_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda205.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TxtMoneda207.Focus()
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda207_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda207.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            btnconfirmarmora.Focus()
        End If
        ' No filtering happens here, so KeyAscii is 0 only for a NUL character.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtcodigomora_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtcodigomora.Validated
        Try
            ' An empty code with lines already in dgdetallemora counts as finished entry and jumps
            ' to btncargarmora instead of reporting a missing product.
            If txtcodigomora.Text.Trim = "" Then

                If dgdetallemora IsNot Nothing Then
                    If dgdetallemora.Rows.Count > 0 Then
                        btncargarmora.Focus()
                        Exit Sub
                    End If
                End If
            End If
            Dim _precio As Double
            ' A zero Tag means the code was typed rather than picked, so it is resolved by
            ' barcode; quotes are doubled to keep the SQL literal intact.
            If txtcodigomora.Tag = 0 Then
                txtcodigomora.Tag = funcion.ExecuteScalar("SELECT ISNULL(CODPRODUCTO,0) FROM PRODUCTOS WHERE CODIGOBARRA = '" & txtcodigomora.Text.Trim.Replace("'", "''") & "'")
            End If
                If txtcodigomora.Tag = 0 Then
                    ' If focus has already left panelmora, the unknown code is dropped silently;
                    ' only while the user is still inside the panel is focus pulled back with a
                    ' message.
                    If Me.ActiveControl IsNot Nothing AndAlso panelmora.Contains(Me.ActiveControl) = False Then
                    Else
                        txtcodigomora.Focus()
                        Mensaje("Este Producto no existe")
                    End If
                    Exit Sub
                Else
                    Dim CODPRODUCTOMORA As Integer = funcion.ExecuteScalar("SELECT ISNULL(CODPRODUCTOMORA,0) AS PRODUCTOMORA FROM VENTASCONFIG")
                    ' Only the one product set as CODPRODUCTOMORA is accepted; any other resets
                    ' the Tag so the next validation looks the code up again.
                    If Not txtcodigomora.Tag = CODPRODUCTOMORA Then
                        Mensaje("Solo se permiten productos configurados como cobro de mora")
                        txtcodigomora.Text = ""
                        txtcodigomora.Tag = 0
                        txtcodigomora.Focus()
                        Exit Sub
                    End If
                    Dim _DESPRODUCTOMORA As String = funcion.ExecuteScalar("SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODPRODUCTO = " & txtcodigomora.Tag)
                    txtdescripcionmora.Text = _DESPRODUCTOMORA
                End If
            _precio = funcion.ExecuteScalar("SELECT TOP 1 PRECIOVENTA FROM PRECIO WHERE CODPRODUCTO = " & txtcodigomora.Tag)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub TxtMoneda205_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TxtMoneda205.Validated
        If TxtMoneda205.Text.Trim = "" Then Mensaje("Debe ingresar un precio...") : Exit Sub
        ' The IVA class comes from the product whose key txtcodigomora_Validated left in the Tag.
        Dim _codProducto As Integer = txtcodigomora.Tag
        Dim _codIva As Integer = funcion.ExecuteScalar("SELECT CODIVA FROM PRODUCTOS WHERE CODPRODUCTO = " & _codProducto)
        Dim _porc As Double = funcion.ExecuteScalar("SELECT PORCENTAJEIVA FROM IVA WHERE CODIVA = " & _codIva)
        Dim _numIva As String = funcion.ExecuteScalar("SELECT LTRIM(RTRIM(ISNULL(NUMIVA,-1))) AS NUMIVA FROM IVA WHERE CODIVA = " & _codIva)
        Dim _precio As Double = Me.TxtMoneda205.Text.Trim
        ' The entered price includes tax: class "5" divides by 1.05, class "10" by 1.1, class "0"
        ' keeps it, and any other NUMIVA, including "-1" for a null, gives 0. For example, 110000
        ' in class "10" gives 100000.
        Dim _totalsinIva As Double = If(_numIva = "0", _precio, If(_numIva = "5", _precio / 1.05, If(_numIva = "10", _precio / 1.1, 0)))
        ' Math.Round without a mode rounds halves to even.
        _totalsinIva = Math.Round(_totalsinIva, 0)

        Dim _valor1 As Double
        Dim _resultaIVA10 As Double

        _valor1 = _totalsinIva
        ' The tax shown is the rounded net amount divided by 10 for class "10" (100000 gives 10000),
        ' by 20 for class "5", and 0 for any other class.
        _resultaIVA10 = Math.Round(If(_numIva = "5", _valor1 / 20, If(_numIva = "10", _valor1 / 10, 0)), 0)

        ' With 105000 in class "5", TxtMoneda206 gets the tax 5000 and TxtMoneda207 the net
        ' 100000.
        Me.TxtMoneda206.Text = (_resultaIVA10).ToString
        Me.TxtMoneda207.Text = (_totalsinIva).ToString

    End Sub
#End Region
#Region "Mora"
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' This uses the same StringCadena filter as the code box. Enter moves focus to
        ' txtTipoComprobante but is not marked handled, so the key still reaches the box.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                txtTipoComprobante.Focus()

            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region
End Class

End Namespace
