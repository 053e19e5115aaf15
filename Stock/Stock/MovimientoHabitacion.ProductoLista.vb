' Handles the room-product part of a room movement entry. A barcode in TextBox4 is checked against
' PRODUCTOS, and its product code is kept in TextBox4.Tag. A price list is then picked in
' TextBox16, either typed or found through a '*' search, and CargarDetalleProductoLista fills the
' list, VAT, quantity and price fields from it. Fecha2 validation checks that the room is free for
' each night counted in TxtMoneda3 and leaves the last night in Fecha3. The handlers share the
' preciolista, dias, estadoDetalle and linea fields, and most act only while cmdGrabar is enabled.
Imports System.Data.SqlClient
Imports Funcion
Imports WinPopup
Namespace Stock
Partial Public Class MovimientoHabitacion
    Inherits System.Windows.Forms.Form

    Private Sub CargarDetalleProductoLista()
        Dim dt As New DataTable
        dt.Rows.Clear()
        ' Both tags are read here, before LimpiarDetalleProductoLista resets TextBox16.Tag to 0.
        ' Swapping these two steps would query list code 0.
        dt = sentMovimiento.DtDetalleProductoLista(Val(TextBox4.Tag), Val(TextBox16.Tag), Principal.EmpCodigo)
        Call LimpiarDetalleProductoLista()
        Try
            Dim x As Integer
            ' If several rows come back, the last one's values stay in the fields. If none come
            ' back, the fields stay cleared.
            For x = 0 To dt.Rows.Count - 1
                TextBox16.Tag = dt.Rows(x).Item("CODLISTA")
                TextBox16.Text = dt.Rows(x).Item("NUMLISTA")
                TextBox5.Text = dt.Rows(x).Item("DESCRIPCION")
                TextBox7.Tag = dt.Rows(x).Item("CODIVA")
                TextBox7.Text = dt.Rows(x).Item("IVA")
                preciolista = dt.Rows(x).Item("PRECIO")

                ' Each load resets the quantity to 1. The unit price and the total below are
                ' therefore both the plain list price.
                TxtMoneda3.TxtMonedaBase = 1
                TxtMoneda3.TextoSQL(TxtMoneda3.TxtMonedaBase)

                TxtMoneda4.TxtMonedaBase = CDec(dt.Rows(x).Item("PRECIO"))
                TxtMoneda4.TextoSQL(TxtMoneda4.TxtMonedaBase)

                TxtMoneda5.TxtMonedaBase = CDec(dt.Rows(x).Item("PRECIO"))
                TxtMoneda5.TextoSQL(TxtMoneda5.TxtMonedaBase)
            Next
        Catch ex As Exception
            ' A null column fails its conversion above and ends up in this message box, leaving
            ' the fields partly filled.
            MsgBox(ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Clears the list, description, VAT text and both price boxes, and zeroes preciolista. The
    ''' quantity in TxtMoneda3 and TextBox7.Tag are left as they were.
    ''' </summary>
    Private Sub LimpiarDetalleProductoLista()
        TextBox16.Tag = 0
        TextBox16.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        preciolista = 0
        TxtMoneda5.TxtMonedaBase = 0
        TxtMoneda4.TxtMonedaBase = 0

        TxtMoneda4.TextoSQL(TxtMoneda4.TxtMonedaBase)
        TxtMoneda5.TextoSQL(TxtMoneda5.TxtMonedaBase)
    End Sub
    ''' <summary>
    ''' Closing Panel3 returns focus to the total field.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Panel3.Visible = False
        TxtMoneda5.Focus()
    End Sub
    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = True Then
            If Me.TextBox4.Text <> "" Then

                Dim existe As String = "0"
                ' The scalar comes back as text, so "0" means the barcode matches no room product
                ' of this company. Quotes in the barcode are doubled before being placed in the
                ' SQL.
                existe = sentFuncion.ExecuteScalar(" SELECT COUNT(CODPRODUCTO)EXISTE FROM PRODUCTOS WHERE ISNULL(PRODUCTOHABITACION, 0) = 1 AND CODIGOBARRA = '" & Replace(TextBox4.Text, "'", "''") & "' AND CODEMPRESA = " & Principal.EmpCodigo & " ")
                If existe = "0" Then
                    Call LimpiarDetalleProductoLista()
                    Principal.Mensaje("Codigo no existe...Verifique!!!")
                    TextBox4.Focus()
                Else
                    ' When several room products share the barcode, MAX picks the highest product
                    ' code.
                    TextBox4.Tag = sentFuncion.ExecuteScalar(" SELECT MAX(CODPRODUCTO) FROM PRODUCTOS WHERE ISNULL(PRODUCTOHABITACION, 0) = 1 AND CODIGOBARRA = '" & Replace(TextBox4.Text, "'", "''") & "' AND CODEMPRESA = " & Principal.EmpCodigo & " ")
                    Dim x As Integer
                    ' Looks for a detail row whose NUMERO equals the barcode; a match switches to
                    ' editing that row and loads it. In edit mode (2) the row being edited is
                    ' skipped. Example: editing linea 2 and typing row 5's barcode gives x = 5, so
                    ' linea becomes 4. In new mode (0) any row can match; other estadoDetalle
                    ' values never match.
                    For x = 1 To dtDetalle.Rows.Count
                        If estadoDetalle = 2 And x - 1 <> linea Then
                            If dtDetalle.Rows(x - 1).Item("NUMERO") = TextBox4.Text Then
                                estadoDetalle = 2
                                linea = x - 1
                                Call CargarLineaDetalle(linea)
                                TextBox16.Focus()
                                Exit For
                            End If
                        ElseIf estadoDetalle = 0 Then
                            If dtDetalle.Rows(x - 1).Item("NUMERO") = TextBox4.Text Then
                                estadoDetalle = 2
                                linea = x - 1
                                Call CargarLineaDetalle(linea)
                                TextBox16.Focus()
                                Exit For
                            End If
                        End If
                    Next

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows move focus to the barcode and quantity fields.
    ''' </summary>
    Private Sub TextBox16_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim n As Short = Asc(e.KeyChar)
        ' Characters not found in StringCadena set n to 0 and are swallowed at the end.
        If InStr(StringCadena, Chr(n)) = 0 Then
            n = 0
        Else
            ' Enter moves on only once a list number has been typed.
            If n = 13 Then
                If TextBox16.Text = "" Then
                    TextBox16.Focus()
                Else
                    TxtMoneda3.Focus()
                End If
            End If
            ' '*' opens a lookup of the selected product's price lists, which needs a product
            ' first.
            If n = 42 Then
                If TextBox4.Tag = 0 Then
                    Principal.Mensaje("Debe seleccionar una Habitacion")
                    TextBox4.Focus()
                    Exit Sub
                End If
                ' Each lookup row shows the product and list name, PRECIOVENTA times the VAT
                ' COHEFICIENTE rounded to whole units, and the room state. The chosen list code is
                ' returned in Campo_clave_tablas.
                Buscar_Tabla_Ultimo(" PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN TIPOLISTA TL ON TL.CODLISTA = PR.CODLISTA " +
                                    " INNER JOIN IVA I ON I.CODIVA = P.CODIVA INNER JOIN ESTADOHABITACION EH ON EH.CODESTADOHABITACION = P.CODESTADOHABITACION " _
                                    , " LTRIM(ISNULL(RTRIM(P.DESPRODUCTO),'')" & " +' - '+ " & "ISNULL(RTRIM(TL.DESLISTA), ''))", "TL.CODLISTA", "TL.NUMLISTA", "Buscar Tipo",
                                    " /*ISNULL(PRODUCTOHABITACION, 0) = 1 AND*/ P.CODPRODUCTO = " & TextBox4.Tag & " AND P.CODEMPRESA = " _
                                     , "",
                                    "", "ROUND((PR.PRECIOVENTA * I.COHEFICIENTE), 0)", " Precio ",
                                    " ISNULL(EH.DESESTADOHABITACION, '')", "Estado",
                                    "", "", "", "")
                ' Zero means nothing was chosen, so the current list is kept.
                If Campo_clave_tablas <> 0 Then
                    TextBox16.Tag = Campo_clave_tablas
                    Call CargarDetalleProductoLista()
                End If
                ' Zeroing n keeps the '*' out of the text box.
                n = 0
            End If
        End If
        If n = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox16_Validated(sender As Object, e As EventArgs) Handles TextBox16.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox4.Tag = 0 Then
                Principal.Mensaje("Debe seleccionar una Habitacion")
                TextBox4.Focus()
                Exit Sub
            End If
            ' The list number goes through Val, so non-numeric text is searched as list 0.
            If Me.TextBox16.Text <> "" And TextBox4.Tag <> 0 Then
                Dim existe As String = "0"
                existe = sentFuncion.ExecuteScalar(" SELECT COUNT(TL.CODLISTA) FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO " _
                                                   & " INNER JOIN TIPOLISTA TL ON TL.CODLISTA = PR.CODLISTA WHERE /*ISNULL(P.PRODUCTOHABITACION, 0) = 1 AND */ P.CODPRODUCTO = " & TextBox4.Tag _
                                                   & " AND TL.NUMLISTA = " & Val(TextBox16.Text) & " AND P.CODEMPRESA = " & Principal.EmpCodigo & " ")
                If existe = "0" Then
                    Principal.Mensaje("Codigo no existe...Verifique!!!")
                    Call LimpiarDetalleProductoLista()
                    TextBox16.Focus()
                Else
                    ' The typed list number is turned into its list code, taking the highest when
                    ' several match.
                    TextBox16.Tag = sentFuncion.ExecuteScalar(" SELECT MAX(TL.CODLISTA) FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO " _
                                                                & " INNER JOIN TIPOLISTA TL ON TL.CODLISTA = PR.CODLISTA WHERE /*ISNULL(P.PRODUCTOHABITACION, 0) = 1 AND*/ P.CODPRODUCTO = " & TextBox4.Tag _
                                                                & "  AND TL.NUMLISTA = " & Val(TextBox16.Text) & " AND P.CODEMPRESA = " & Principal.EmpCodigo & " ")
                    Call CargarDetalleProductoLista()
                End If
            Else
                ' An empty list number is rejected while a product is set.
                Principal.Mensaje("Debe cargar un Tipo")
                TextBox16.Focus()
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows move between cmdNuevo and TextBox2.
    ''' </summary>
    Private Sub ComboBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                cmdNuevo.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim n As Short = Asc(e.KeyChar)
        ' Same character filter as TextBox16, where Enter jumps to TextBox2.
        If InStr(StringCadena, Chr(n)) = 0 Then
            n = 0
        Else
            If n = 13 Then
                TextBox2.Focus()
            End If
        End If
        If n = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated
        If cmdGrabar.Enabled = True Then
            ' A single night ends on its starting date.
            If Val(TxtMoneda3.Text) = 1 Then
                Fecha3.Text = Fecha2.Text
            End If

            If Me.Fecha2.FechaCadena <> "" And Val(TxtMoneda3.Text) > 0 Then
                Dim existe As String = "0"
                ' Counts unbilled movements (CODVENTA null) for the same barcode whose date range
                ' covers the start date. The movement being edited, held in TextBox1.Tag, is left
                ' out.
                existe = sentFuncion.ExecuteScalar("SELECT COUNT(CODMOVIHABITACION)EXISTE FROM MOVIMIENTOHABITACIONDETALLE MD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = MD.CODPRODUCTO " +
                                                   "WHERE CODVENTA IS NULL AND CAST('" & Fecha2.FechaCadena & "' AS DATE) BETWEEN FECHADESDE AND FECHAHASTA AND ISNULL(PRODUCTOHABITACION, 0) = 1 AND CODIGOBARRA = '" &
                                                   Replace(TextBox4.Text, "'", "''") & "' AND P.CODEMPRESA = " & Principal.EmpCodigo & " AND CODMOVIHABITACION <> " & TextBox1.Tag & " ")
                ' Any nonzero count means the room is taken; Fecha3 is cleared and the user stays
                ' on the start date.
                If Not existe = 0 Then
                    Principal.Mensaje("No se puede realizar el movimiento en la fecha " & Fecha2.Text & "...Verifique la disponibilidad!!!")
                    Fecha3.Text = ""
                    Fecha2.Focus()
                    Exit Sub
                Else
                    Dim x As Integer
                    Dim dias As Integer
                    ' The first night was already checked, so the loop covers the remaining
                    ' quantity - 1 nights. Example: a quantity of 3 starting on day D checks D+1
                    ' and D+2, and Fecha3 ends on D+2.
                    dias = Val(TxtMoneda3.Text) - 1
                    For x = 1 To dias
                        ' The server does the date step with DATEADD. Fecha3 then holds the night
                        ' being checked, which after a clean loop is the last night.
                        Fecha3.Text = sentFuncion.ExecuteScalar("SELECT DATEADD(DAY," & x & ", CAST('" & Fecha2.FechaCadena & "' AS DATETIME)) ")

                        existe = sentFuncion.ExecuteScalar("SELECT COUNT(CODMOVIHABITACION)EXISTE FROM MOVIMIENTOHABITACIONDETALLE MD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = MD.CODPRODUCTO " +
                                                   "WHERE CODVENTA IS NULL AND CAST('" & Fecha3.FechaCadena & "' AS DATE) BETWEEN FECHADESDE AND FECHAHASTA AND ISNULL(PRODUCTOHABITACION, 0) = 1 AND CODIGOBARRA = '" &
                                                   Replace(TextBox4.Text, "'", "''") & "' AND P.CODEMPRESA = " & Principal.EmpCodigo & " AND CODMOVIHABITACION <> " & TextBox1.Tag & " ")

                        ' On the first taken night Fecha3 is cleared, so no end date is left
                        ' behind.
                        If Not existe = 0 Then
                            Principal.Mensaje("No se puede realizar el movimiento en la fecha " & Fecha3.Text & "...Verifique la disponibilidad!!!")
                            Fecha3.Text = ""
                            Fecha2.Focus()
                            Exit For
                        End If
                    Next
                End If
            Else
                Principal.Mensaje("Debe cargar una Fecha")
                Fecha2.Focus()
            End If
        Else
        End If
    End Sub
    Private Sub Fecha2_GotFocus(sender As Object, e As EventArgs) Handles Fecha2.GotFocus
        ' Each time the field gets focus, its text is replaced with today's short date,
        ' overwriting any earlier entry.
        Me.Fecha2.Text = Now.ToShortDateString
    End Sub
    Private Sub TxtMoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            Dim precio As Double
            ' The total is the class-level dias times the unit price, rounded to
            ' CANDECIMALESCANTIDAD decimals. Example: dias 3 at 150 gives 450.
            If IsNumeric(TxtMoneda4.Text) And Val(TxtMoneda3.Text) > 0 Then
                precio = Convert.ToDouble(CDec(TxtMoneda4.Text))
                TxtMoneda5.TextoSQL(Math.Round(Convert.ToDouble(dias) * precio, CInt(CANDECIMALESCANTIDAD)))
            Else
                Principal.Mensaje("Precio no valido..!!")
                ' A non-numeric price, or a zero quantity, restores the last loaded preciolista
                ' and its matching total.
                TxtMoneda4.TextoSQL(Math.Round(preciolista, CInt(CANDECIMALESCANTIDAD)))
                TxtMoneda5.TextoSQL(Math.Round(preciolista * dias, CInt(CANDECIMALESCANTIDAD)))
                TxtMoneda4.Focus()
            End If
        Else
        End If
    End Sub
End Class
End Namespace
