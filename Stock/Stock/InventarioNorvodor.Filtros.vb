' Handles keyboard entry and validation for the range filters of an inventory form: an upper
' product bound, then from/to pairs for family, line and rubro. Each text box follows the same
' pattern. KeyPress drops characters not listed in StringCadena, moves focus on Enter, and opens a
' lookup on '*'. Validated turns the typed number into a table key held in the box's Tag, with 0
' meaning no bound, and shows the matching description in a label. The arrow keys and Enter walk
' one fixed chain of boxes that ends on CargarGrilla, whose click loads the grid.
Imports Stock.InventarioNorvodor
Imports Stock.Principal

Namespace Stock
Partial Public Class InventarioNorvodor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles keys for the upper product bound, the first box in the chain. The later KeyPress
    ''' handlers repeat this flow with their own table and neighbour box.
    ''' </summary>
    Private Sub txtProdHasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is not in StringCadena. Zeroing KeyAscii marks the
        ' key as rejected, and the check at the end then swallows it. Because this filter runs
        ' first, the '*' lookup below can only open if StringCadena contains '*'.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' On Enter, focus skips to CargarGrilla when the family section is disabled, otherwise
            ' it goes to the next box. The Enter key is not marked handled, so it still reaches
            ' the control.
            If KeyAscii = 13 And txtDesdeFamilia.Enabled = False Then
                CargarGrilla.Focus()
            ElseIf KeyAscii = 13 Then
                txtDesdeFamilia.Focus()
            Else

            End If
        End If

        ' '*' opens the product search. It lists PRODUCTOS by description and shows the code and
        ' barcode columns.
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The search reports its result through shared fields. A key of 0 means nothing was
            ' chosen, and the box is left as it was.
            If Campo_clave_tablas = 0 Then
            Else
                txtProdHasta.Tag = Campo_clave_tablas
                txtProdHasta.Text = Campo_numero_tablas
                ProdHasta.Text = Campo_descripcion_tablas
            End If
            ' Zeroing the key after the lookup keeps the '*' itself out of the text box.
            KeyAscii = 0
        End If
        ' Every rejected or consumed key arrives here as 0. Setting Handled stops WinForms from
        ' inserting it.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Resolves the typed product code into a key stored in Tag, and fills ProdHasta with its
    ''' description.
    ''' </summary>
    Private Sub txtProdHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If txtProdHasta.Text.Length <> 0 Then
                ' The company filter is extended with PRODUCTOACTIVO = 1, so a code that belongs
                ' to an inactive product resolves like an unknown one.
                txtProdHasta.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", txtProdHasta.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1", True)
                ProdHasta.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", txtProdHasta.Tag, EmpCodigo, True)
                ' A Tag of 0 means the code did not resolve. The user is warned and focus returns
                ' to the box.
                If txtProdHasta.Tag = 0 Then
                    Mensaje("El codigo ingresado no es valido, favor verifique")
                    txtProdHasta.Focus()
                    ' Unlike the family, line and rubro boxes, this box is emptied after a failed
                    ' lookup.
                    txtProdHasta.Text = ""
                Else

                End If
            Else
                ' An empty box resets Tag to 0 and clears the label, which marks the bound as
                ' unset.
                txtProdHasta.Text = ""
                txtProdHasta.Tag = 0
                ProdHasta.Text = ""

            End If

        Catch Ex As Exception
            MsgBox(Ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Up and Down move through the filter chain without any Enabled check. Setting Handled keeps
    ''' the arrow from reaching the text box itself.
    ''' </summary>
    Private Sub txtDesdeFamilia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txtProdHasta.Focus()
                e.Handled = True
            Case Keys.Down
                txtHastaFamilia.Focus()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Lower family bound. Enter always goes to the upper family box, and '*' searches FAMILIA
    ''' using the caption held in PRODUCTO1.
    ''' </summary>
    Private Sub txtDesdeFamilia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' No Enabled check is made here. If txtHastaFamilia cannot take focus, Focus returns
            ' False and focus stays put.
            If KeyAscii = 13 Then
                txtHastaFamilia.Focus()
            End If
        End If

        ' Same lookup flow as the product box. For example, choosing a family with key 7 sets Tag
        ' to 7, Text to its NUMFAMILIA and DesFamilia to its name.
        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
            Else
                txtDesdeFamilia.Tag = Campo_clave_tablas
                txtDesdeFamilia.Text = Campo_numero_tablas
                DesFamilia.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Resolves NUMFAMILIA to CODFAMILIA, filtered by company only, then looks up the description
    ''' by the resolved key.
    ''' </summary>
    Private Sub txtDesdeFamilia_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If txtDesdeFamilia.Text <> "" Then
                txtDesdeFamilia.Tag = funcion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", txtDesdeFamilia.Text, EmpCodigo, True)
                DesFamilia.Text = funcion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", txtDesdeFamilia.Tag, EmpCodigo, True)
                ' On a failed lookup the invalid text is kept and focus is pulled back, so the
                ' user can correct it.
                If txtDesdeFamilia.Tag = 0 Then
                    Mensaje("El codigo ingresado no es valido, favor verifique")
                    txtDesdeFamilia.Focus()
                Else

                End If
            Else
                ' Clearing the box resets the lower family bound to 0.
                txtDesdeFamilia.Text = ""
                txtDesdeFamilia.Tag = 0
                DesFamilia.Text = ""

            End If

        Catch Ex As Exception
            MsgBox(Ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Up goes back to the lower family box and Down goes to the lower line box.
    ''' </summary>
    Private Sub txtHastaFamilia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeFamilia.Focus()
                e.Handled = True
            Case Keys.Down
                txtDesdeLinea.Focus()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Upper family bound. Its Enter handling decides whether the line section is reachable.
    ''' </summary>
    Private Sub txtHastaFamilia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' If the line section is disabled, Enter jumps straight to CargarGrilla, skipping the
            ' line and rubro boxes.
            If KeyAscii = 13 And txtDesdeLinea.Enabled = False Then
                CargarGrilla.Focus()
            ElseIf KeyAscii = 13 Then
                txtDesdeLinea.Focus()
            Else

            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
            Else
                txtHastaFamilia.Tag = Campo_clave_tablas
                txtHastaFamilia.Text = Campo_numero_tablas
                HasFamilia.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same validation as the lower family box. It writes the key to txtHastaFamilia.Tag and the
    ''' name to HasFamilia.
    ''' </summary>
    Private Sub txtHastaFamilia_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If txtHastaFamilia.Text <> "" Then
                txtHastaFamilia.Tag = funcion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", txtHastaFamilia.Text, EmpCodigo, True)
                HasFamilia.Text = funcion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", txtHastaFamilia.Tag, EmpCodigo, True)
                If txtHastaFamilia.Tag = 0 Then
                    Mensaje("El codigo ingresado no es valido, favor verifique")
                    txtHastaFamilia.Focus()
                Else

                End If
            Else
                txtHastaFamilia.Text = ""
                txtHastaFamilia.Tag = 0
                HasFamilia.Text = ""

            End If

        Catch Ex As Exception
            MsgBox(Ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Up goes to the upper family box and Down goes to the upper line box.
    ''' </summary>
    Private Sub txtDesdeLinea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txtHastaFamilia.Focus()
                e.Handled = True
            Case Keys.Down
                txtHastaLinea.Focus()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Lower line bound. '*' searches LINEA using the caption in PRODUCTO2, and Enter always goes
    ''' to txtHastaLinea.
    ''' </summary>
    Private Sub txtDesdeLinea_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtHastaLinea.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
            Else
                txtDesdeLinea.Tag = Campo_clave_tablas
                txtDesdeLinea.Text = Campo_numero_tablas
                DesLinea.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Resolves NUMLINEA to CODLINEA for this company. It tests Length rather than comparing with
    ''' an empty string, which gives the same result for text.
    ''' </summary>
    Private Sub txtDesdeLinea_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If txtDesdeLinea.Text.Length <> 0 Then
                txtDesdeLinea.Tag = funcion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", txtDesdeLinea.Text, EmpCodigo, True)
                DesLinea.Text = funcion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", txtDesdeLinea.Tag, EmpCodigo, True)
                If txtDesdeLinea.Tag = 0 Then
                    Mensaje("El codigo ingresado no es valido, favor verifique")
                    txtDesdeLinea.Focus()
                Else

                End If
            Else
                txtDesdeLinea.Text = ""
                txtDesdeLinea.Tag = 0
                DesLinea.Text = ""

            End If

        Catch Ex As Exception
            MsgBox(Ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Up goes to the lower line box and Down goes to the lower rubro box.
    ''' </summary>
    Private Sub txtHastaLinea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeLinea.Focus()
                e.Handled = True
            Case Keys.Down
                txtDesdeRubro.Focus()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Upper line bound. On Enter, a disabled rubro section sends focus to CargarGrilla.
    ''' </summary>
    Private Sub txtHastaLinea_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' With txtDesdeRubro disabled, Enter ends the chain here instead of at the last rubro
            ' box.
            If KeyAscii = 13 And txtDesdeRubro.Enabled = False Then
                CargarGrilla.Focus()
            ElseIf KeyAscii = 13 Then
                txtDesdeRubro.Focus()
            Else

            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
            Else
                txtHastaLinea.Tag = Campo_clave_tablas
                txtHastaLinea.Text = Campo_numero_tablas
                HasLinea.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same validation as the lower line box, writing to txtHastaLinea.Tag and HasLinea.
    ''' </summary>
    Private Sub txtHastaLinea_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If txtHastaLinea.Text <> "" Then
                txtHastaLinea.Tag = funcion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", txtHastaLinea.Text, EmpCodigo, True)
                HasLinea.Text = funcion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", txtHastaLinea.Tag, EmpCodigo, True)
                If txtHastaLinea.Tag = 0 Then
                    Mensaje("El codigo ingresado no es valido, favor verifique")
                    txtHastaLinea.Focus()
                Else

                End If
            Else
                txtHastaLinea.Text = ""
                txtHastaLinea.Tag = 0
                HasLinea.Text = ""

            End If

        Catch Ex As Exception
            MsgBox(Ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Up goes to the upper line box and Down goes to the upper rubro box.
    ''' </summary>
    Private Sub txtDesdeRubro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txtHastaLinea.Focus()
                e.Handled = True
            Case Keys.Down
                txtHastaRubro.Focus()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Lower rubro bound. '*' searches RUBRO using the caption in PRODUCTO3.
    ''' </summary>
    Private Sub txtDesdeRubro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtHastaRubro.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
            Else
                txtDesdeRubro.Tag = Campo_clave_tablas
                txtDesdeRubro.Text = Campo_numero_tablas
                DesRubro.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Resolves NUMRUBRO to CODRUBRO for this company and shows DESRUBRO for the resolved key.
    ''' </summary>
    Private Sub txtDesdeRubro_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If txtDesdeRubro.Text <> "" Then
                txtDesdeRubro.Tag = funcion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", txtDesdeRubro.Text, EmpCodigo, True)
                DesRubro.Text = funcion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", txtDesdeRubro.Tag, EmpCodigo, True)
                If txtDesdeRubro.Tag = 0 Then
                    Mensaje("El codigo ingresado no es valido, favor verifique")
                    txtDesdeRubro.Focus()
                Else

                End If
            Else
                txtDesdeRubro.Text = ""
                txtDesdeRubro.Tag = 0
                DesRubro.Text = ""

            End If

        Catch Ex As Exception
            MsgBox(Ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Last box in the chain. Down leaves the filters and moves to CargarGrilla.
    ''' </summary>
    Private Sub txtHastaRubro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeRubro.Focus()
                e.Handled = True
            Case Keys.Down
                ' Focus lands on the button so that the next Enter or Space activates it.
                CargarGrilla.Focus()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Upper rubro bound. Enter always moves to CargarGrilla, because there is no later box to
    ''' check.
    ''' </summary>
    Private Sub txtHastaRubro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves focus but does not press the button. The user still has to activate
            ' CargarGrilla.
            If KeyAscii = 13 Then
                CargarGrilla.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
            Else
                txtHastaRubro.Tag = Campo_clave_tablas
                txtHastaRubro.Text = Campo_numero_tablas
                HasRubro.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Validates the upper rubro bound into txtHastaRubro.Tag. A Tag of 0 after a non-empty entry
    ''' triggers the warning and refocus.
    ''' </summary>
    Private Sub txtHastaRubro_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If txtHastaRubro.Text <> "" Then
                ' The key comes from NUMRUBRO to CODRUBRO, with the same company filter as the
                ' lower rubro box.
                txtHastaRubro.Tag = funcion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", txtHastaRubro.Text, EmpCodigo, True)
                HasRubro.Text = funcion.Descripcion_Tabla("DESRUBRO", "RUBRO", "NUMRUBRO", txtHastaRubro.Text, EmpCodigo, True)
                If txtHastaRubro.Tag = 0 Then
                    Mensaje("El codigo ingresado no es valido, favor verifique")
                    txtHastaRubro.Focus()
                Else

                End If
            Else
                txtHastaRubro.Text = ""
                txtHastaRubro.Tag = 0
                HasRubro.Text = ""

            End If

        Catch Ex As Exception
            MsgBox(Ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the grid from the current filters. Every keyboard path through the boxes ends on this
    ''' button.
    ''' </summary>
    Private Sub CargarGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Loads the header first, then clears and reloads the detail, in that order.
        CargarDetalleCabecera()
        LimpiarCargarDetalle()
    End Sub


End Class
End Namespace
