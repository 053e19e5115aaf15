' Handles keyboard entry for a form where a client, seller, currency, products and a voucher are
' chosen. KeyPress handlers move focus to the next field on Enter (code 13). On '*' (code 42) they
' open a Buscar_Tabla search, then copy the result from the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas fields into the control's Tag and Text, and
' sometimes into a label. Those shared fields are read right after each Buscar_Tabla call, so that
' order must be kept. KeyDown handlers move focus between the same fields with the Up and Down
' arrows. Some handlers first turn any character missing from StringCadena into code 0, which ends
' in e.Handled = True so the key is swallowed.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Object
Imports System.String
Imports System.Drawing
Imports System.Runtime.InteropServices

Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TextBox2 takes the client. The StringCadena check runs first, so '+' and '*' only act when
    ''' StringCadena contains them. Enter moves focus to TextBox7, but the empty-text check below
    ''' runs later and pulls focus back, so an empty client field cannot be left with Enter.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        ElseIf tecla = 13 Then
            TextBox7.Focus()
        End If

        ' On an editable field, '+' passes the typed text to ClienteNuevo and swallows the
        ' character so it never reaches the box.
        If tecla = 43 And TextBox2.ReadOnly = False Then
            ClienteNuevo(TextBox2.Text)
            tecla = 0
        End If

        If tecla = 42 And TextBox2.ReadOnly = False Then
            ' The client search shows the trimmed surname and name joined by a space, with RUC and
            ' NUMCEDULA as extra columns labelled Ruc and Cédula.
            Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", , , , "RUC", "Ruc", "NUMCEDULA", "Cédula")
            ' A key of "0" leaves Tag, Text and Label19 unchanged. Otherwise Tag holds the numeric
            ' key, Text the visible number and Label19 the description, and later code reads the
            ' client key from Tag.
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Val(Campo_clave_tablas)
                TextBox2.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        ' This runs after every key, not only Enter, so focus keeps returning here while the text
        ' is empty.
        If TextBox2.Text = "" Then
            TextBox2.Focus()
        End If

        ' Here code 0 comes from the StringCadena filter above, so every disallowed character is
        ' dropped.
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' There is no StringCadena filter here, so any character is typed normally. The exceptions are
    ''' '*', which opens the seller search, and Enter, which moves to TextBox18.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then
            TextBox18.Focus()
        ElseIf tecla = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor")
            If Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        ' Enter leaves TextBox18 straight for the product field TextBox9.
        If tecla = 13 Then TextBox9.Focus()


        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Int16

        ' A read-only currency box returns before anything else, so '*' cannot open the search and
        ' the key gets the control's default handling.
        If TextBox6.ReadOnly = True Then Exit Sub
        tecla = CShort(Asc(e.KeyChar))
        If tecla = 42 Then
            ' The currency search fills only Tag and Text; no description label is set.
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas
            End If
            e.Handled = True
        ElseIf tecla = 13 Then
            TxtMoneda1.Focus()
        End If

        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TxtMoneda17.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TextBox9.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' In the product field, '*' opens a product search limited by the branch in TextBox17. Enter
    ''' either moves into the line's amount fields or, when the field is empty, ends line entry.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Int16
        Dim Sucursal As Long
        tecla = CShort(Asc(e.KeyChar))

        If tecla = 42 Then
            ' The branch number typed in TextBox17 is turned into its key. Keys 1 and 3 list only
            ' families 1, 2 and 12, and any other key lists every other family. Both filters also
            ' require PRODUCTOACTIVO = 1 and a PRODUCTOSUCURSAL row for that branch.
            Sucursal = funcion.Validar_Tabla_Sin_Empresa("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text)
            If Sucursal = 1 Or Sucursal = 3 Then
                ' Precio takes the largest PRECIOVENTA among the product's rows at its latest
                ' FECGRA, multiplies it by COHEFICIENTE from the joined IVA row, formats it with
                ' STR(...,10,0) and trims it. For example, 1000 × 1.1 gives "1100", and a product
                ' with no price shows '0'. EXISTENCIA shows PS.CANTIDAD.
                Buscar_Tabla("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA INNER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", " PS.CODSUCURSAL = " & Sucursal & "  AND  P.PRODUCTOACTIVO = 1 AND (P.CODFAMILIA = 1 /*COMBUSTIBLES */ OR P.CODFAMILIA = 2 /* LUBRICANTES */ OR P.CODFAMILIA = 12 /* VARIOS ESTACION */)  AND P.CODEMPRESA = ", , "", "LTRIM(RTRIM(ISNULL((SELECT STR(MAX(PR.PRECIOVENTA) * I.COHEFICIENTE, 10, 0) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO AND PR.FECGRA = (SELECT MAX(FECGRA) FROM PRECIO PREC WHERE PREC.CODPRODUCTO = PR.CODPRODUCTO)), '0')))", "Precio", "PS.CANTIDAD", "EXISTENCIA")
            Else
                Buscar_Tabla("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA INNER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PS.CODSUCURSAL = " & Sucursal & " AND P.PRODUCTOACTIVO = 1 AND (P.CODFAMILIA <> 1 /*COMBUSTIBLES */ AND P.CODFAMILIA <> 2 /* LUBRICANTES */ AND P.CODFAMILIA <> 12 /* VARIOS ESTACION */)  AND P.CODEMPRESA = ", , "", "LTRIM(RTRIM(ISNULL((SELECT STR(MAX(PR.PRECIOVENTA) * I.COHEFICIENTE, 10, 0) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO AND PR.FECGRA = (SELECT MAX(FECGRA) FROM PRECIO PREC WHERE PREC.CODPRODUCTO = PR.CODPRODUCTO)), '0')))", "Precio", "PS.CANTIDAD", "EXISTENCIA")
            End If

            ' Here Tag receives the raw search key, not Val of it as in the other handlers.
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If tecla = 13 Then
            ' Enter on an empty product field clears the detail inputs; if detVentas has no rows,
            ' focus goes to cmdCancelar.
            If TextBox9.Text = "" Then
                limpiarDetalle()
                If detVentas.Rows.Count = 0 Then
                    cmdCancelar.Focus()
                Else
                    ' After VerificaContadoCredito, the row count is checked again when
                    ' RadioButton1 is checked. If it is zero, focus returns here and the handler
                    ' exits; if rows remain, Panel2 is disabled. When RadioButton1 is unchecked,
                    ' focus goes to cmdGrabar instead.
                    VerificaContadoCredito()
                    If Me.RadioButton1.Checked Then
                        If detVentas.Rows.Count = 0 Then
                            TextBox9.Focus()
                            Exit Sub
                        Else
                            Me.Panel2.Enabled = False
                        End If
                    Else
                        Me.cmdGrabar.Focus()
                    End If
                End If
            Else
                ' With a product entered, Enter continues the line at TxtMoneda3.
                TxtMoneda3.Focus()
            End If

        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        ' Enter goes to TxtMoneda4 only when that box is editable. Otherwise txtFocus receives the
        ' text "linea" before it takes focus.
        If tecla = 13 Then

            If TxtMoneda4.ReadOnly = False Then
                TxtMoneda4.Focus()
            Else
                txtFocus.Text = "linea"
                txtFocus.Focus()

            End If
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then
            ' The arrow keys can reach TxtMoneda4 even when it is read-only, so its own Enter
            ' repeats the check and makes the same "linea" hand-off to txtFocus.
            If TxtMoneda4.ReadOnly = True Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                TxtMoneda5.Focus()
            End If
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TxtMoneda6.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' On Enter, TxtMoneda16 leads to TextBox25 and then TxtMoneda13, and the chain ends by writing
    ''' "linea" into textfocus2 and focusing it.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TextBox25.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TxtMoneda11.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then TxtMoneda13.Focus()
        If tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' On Enter, TextBox22 leads to NumericUpDown1 and then btAceptar.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then Me.NumericUpDown1.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then Me.btAceptar.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then
        End If

        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' TextBox8 picks the voucher type and, like TextBox2, drops characters missing from
    ''' StringCadena. Enter on an empty box jumps to cmdAceptarPresupuesto; otherwise it moves to
    ''' TextBox5.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim tecla As Int16

        tecla = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        ElseIf tecla = 13 Then
            If TextBox8.Text = "" Then
                cmdAceptarPresupuesto.Focus()
            Else
                TextBox5.Focus()
            End If
        End If

        If tecla = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante")
            ' Unlike the other searches, a key of 0 here clears Tag and Text, so an empty result
            ' also erases a type chosen earlier.
            If Campo_clave_tablas = 0 Then
                TextBox8.Tag = 0
                TextBox8.Text = ""
            Else
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' TextBox5 needs a voucher type first. While TextBox8 is empty, every key including Enter is
    ''' swallowed, a message is shown and focus goes back to TextBox8.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Int16
        Dim strCampos(4) As String
        tecla = CShort(Asc(e.KeyChar))
        If TextBox8.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox8.Focus()
            e.Handled = True
        Else
            If InStr(StringCadena, Chr(tecla)) = 0 Then
                tecla = 0
            ElseIf tecla = 13 Then
                pbActualizarPresupuestoVenta.Focus()
            End If

            If tecla = 42 Then
                ' The five parts are joined into the search filter. With client Tag 15 and voucher
                ' Tag 2 it reads "CODCLIENTE = 15 AND CODEXPEDICION NOT IN (SELECT CODEXPEDICION
                ' FROM VENTASEXPEDICION)  AND ESTADO = 0 AND CODCOMPROBANTE = 2 AND CODEMPRESA =
                ' ". Val turns an empty Tag into 0.
                strCampos(0) = "CODCLIENTE = "
                strCampos(1) = Val(TextBox2.Tag)
                strCampos(2) = " AND CODEXPEDICION NOT IN (SELECT CODEXPEDICION FROM VENTASEXPEDICION) " & " AND ESTADO = 0 AND CODCOMPROBANTE = "
                strCampos(3) = Val(TextBox8.Tag)
                strCampos(4) = " AND CODEMPRESA = "
                ' Only rows with ESTADO 0 and no matching VENTASEXPEDICION row are listed, each
                ' shown by its date in dd/mm/yyyy form (CONVERT style 103).
                Buscar_Tabla("EXPEDICION", "CONVERT(VARCHAR(10), FECHAEXPEDICION, 103)", "CODEXPEDICION", "NUMEXPEDICION", "Buscar Orden o Vale", String.Concat(strCampos))
                If Campo_clave_tablas = 0 Then
                    TextBox5.Tag = 0
                    TextBox5.Text = ""
                Else
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                End If
                e.Handled = True
            End If
            If tecla = 0 Then e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up and Down link the header and line fields in a loop: TextBox17, TextBox3, Fecha1,
    ''' TextBox2, TextBox7, TextBox9, TxtMoneda3, TxtMoneda4, TxtMoneda5 and back to TextBox17. None
    ''' of these handlers sets e.Handled.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down here goes to TextBox9 and passes over TextBox18 and the currency fields, which Enter
    ''' from TextBox7 or Down from TextBox18 still reach.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox18, TextBox6, TxtMoneda1 and TxtMoneda17 form a side branch that rejoins the loop at
    ''' TextBox9 on Down. Up from TextBox18 returns to TextBox7.
    ''' </summary>
    Private Sub TextBox18_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda13.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox8 and TextBox5 only switch focus between each other, whichever arrow is pressed.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub


#Region " aaaaaaa "


    ''' <summary>
    ''' After TextBox17 validates, validacion_codigo_tabla_dependiente receives the branch number,
    ''' cmdGrabar, Label31, the SUCURSAL table and column names and the company code EmpCodigo. Its
    ''' return value is shown through Mensaje. TextBox9's product search also reads this TextBox17
    ''' text.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

    End Sub

#End Region

End Class
End Namespace
