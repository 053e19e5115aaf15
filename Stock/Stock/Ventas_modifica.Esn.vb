' Handles the ESN, SIM card and pricing parts of the detail-line editing on the sales modification
' form, and the right-click administrator check on the save button. When the ESN panel is
' accepted, the ESN lines are counted per product code, and each product is replayed as a detail
' line. The replay writes product, barcode and quantity into the detail textboxes and then calls
' their Validated handlers in a fixed order, as if the user had typed them. All handlers share
' form-level state: selected line numbers (Linea_6, Linea_7), detail state flags
' (EstadoDetalle3/6/7), price fields (precioventalista, PrecioSinIva) and the reader dr. The
' pricing and stock handlers read the product code from TextBox9.Tag, so that Tag must be set
' before they run.
Imports Funcion.BD
Imports Funcion.Funciones
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Ventas_modifica : Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

#End Region
    'los construyo para poder ver la primera ventana 1 sola vez en cada carga de detalle

    'Variable para almacenar un valor devuelto de la identificaion de un  administrados

#Region "Vender Pilas"

    'DSN
    Private Function MakeStyleESN()
        ' Create a DataGridTableStyle object.
        Dim myGridStyle As DataGridTableStyle
        Dim myGridColumn As DataGridTextBoxColumn
        ' The style maps onto the table named "detDsn", so the grid shows these columns only while
        ' its data source is a table with that name.
        myGridStyle = New DataGridTableStyle
        myGridStyle.MappingName = "detDsn"
        myGridStyle.AlternatingBackColor = Color.LightGray
        myGridStyle.AllowSorting = False
        'Linea de detalle
        myGridColumn = New DataGridTextBoxColumn
        ' Lin holds the 1-based line number that the mouse-up handler reads back as Linea_6, which
        ' CargarLineaEsn turns into a row index.
        myGridColumn.MappingName = "Lin"
        myGridColumn.HeaderText = "Línea"
        myGridColumn.Width = 35
        myGridStyle.GridColumnStyles.Add(myGridColumn)

        'Linea de detalle
        myGridColumn = New DataGridTextBoxColumn
        ' Width 0 keeps CodProducto, Descripcion and Cantidad bound but hidden, so CargarLineaEsn
        ' and the per-product counts can still read them.
        myGridColumn.MappingName = "CodProducto"
        myGridColumn.HeaderText = "CodProducto"
        myGridColumn.Width = 0
        myGridStyle.GridColumnStyles.Add(myGridColumn)

        myGridColumn = New DataGridTextBoxColumn
        myGridColumn.MappingName = "Descripcion"
        myGridColumn.HeaderText = "Descripcion"
        myGridColumn.Width = 0
        myGridStyle.GridColumnStyles.Add(myGridColumn)

        myGridColumn = New DataGridTextBoxColumn
        myGridColumn.MappingName = "ESN"
        myGridColumn.HeaderText = "ESN"
        ' The ESN column takes the form width minus a fixed 530 pixels, so it is sized from
        ' whatever width the form has when the style is built.
        myGridColumn.Width = Me.Width - 530
        myGridStyle.GridColumnStyles.Add(myGridColumn)

        myGridColumn = New DataGridTextBoxColumn
        myGridColumn.MappingName = "Cantidad"
        myGridColumn.HeaderText = "Cantidad"
        myGridColumn.Width = 0
        myGridStyle.GridColumnStyles.Add(myGridColumn)
        myGridStyle.SelectionBackColor = Color.PaleGreen

        dgEsn.ReadOnly = True
        ' Clearing first keeps exactly one style in the grid, because this method runs again on
        ' every visibility change of Panel10.
        dgEsn.TableStyles.Clear()
        dgEsn.TableStyles.Add(myGridStyle)
    End Function

    ''' <summary>
    ''' Closing the ESN panel is what triggers the replay of one detail line per distinct product
    ''' code collected in VectorProductoCodigo.
    ''' </summary>
    Private Sub cmdaceptaresn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdaceptaresn.Click
        Panel10.Visible = False
        MostrarPanel = False
        CargarCantidadesProducto()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Counts are appended to VectorProductoCantidad, so index k pairs code k with count k only if
    ''' that list was empty on entry. Example: codes {5, 9} with three ESN rows for product 5 and
    ''' one for 9 give counts {3, 1}.
    ''' </summary>
    Private Sub CargarCantidadesProducto()
        Dim VectorProducto As String
        Dim VectorCantidades As String
        For Each VectorProducto In VectorProductoCodigo
            ' Val turns the stored code into a number for the filter expression, so a code such as
            ' "0012" filters on CodProducto = 12. The filter is reset after each count so the grid
            ' shows all rows again.
            detDsn.DefaultView.RowFilter = "CodProducto = " & Val(VectorProducto) & ""
            VectorCantidades = detDsn.DefaultView.Count
            VectorProductoCantidad.Add(VectorCantidades)
            detDsn.DefaultView.RowFilter = ""
        Next
        Dim kFinal As Long = VectorProductoCodigo.Count
        Dim k As Long

        ' Each pass loads one product as if typed: the product code goes in the Tag, the barcode
        ' in the Text, and then the product handler runs.
        For k = 0 To kFinal - 1

            TextBox9.Tag = VectorProductoCodigo.Item(k)
            TextBox9.Text = VectorProductoBarra.Item(k)
            TextBox9_Validated(Nothing, Nothing)

            ' The quantity must be written before TextBox36 and TextBox35 are validated, because
            ' those handlers read TxtMoneda3 for the stock check and the line amount.
            TxtMoneda3.Text = VectorProductoCantidad.Item(k)
            TextBox36_Validated(Nothing, Nothing)
            TextBox35_Validated(Nothing, Nothing)
            TxtMoneda3_Validated(Nothing, Nothing)
            txtmoneda4_Validated(Nothing, Nothing)
            YaMostroPrimerPanel = True

            ' txtFocus_GotFocus is called twice with different text values, "linea" then
            ' "agregarNuevoDetalle()", so its behaviour here is chosen by the text set just before
            ' each call.
            txtFocus.Text = "linea"
            txtFocus_GotFocus(Nothing, Nothing)
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus_GotFocus(Nothing, Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Any error is swallowed, including the one raised when the click lands outside a row and
    ''' HitTest reports row -1. In that case Linea_6 keeps its previous value and no line is loaded.
    ''' </summary>
    Private Sub dgEsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgEsn.MouseUp
        Try
            Dim dg As DataGrid
            dg = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y)
            ' Column 0 is Lin, so Linea_6 receives the line number stored in the row, not the grid
            ' row index.
            Linea_6 = dgEsn.Item(hti.Row, 0)
            dgEsn.Select(hti.Row)

            'Cargar los Datos en el Detalle
            CargarLineaEsn()
        Catch
        Finally

        End Try
    End Sub

    Private Sub CargarLineaEsn()
        ' Linea_6 is 1-based, so row Linea_6 - 1 is read. This matches only while Lin equals the
        ' row position plus one.
        Panel8.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        TextBox21.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox21.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")
        Panel8.Tag = detDsn.Rows(Linea_6 - 1).Item("CodProducto")
        TextBox34.Tag = detDsn.Rows(Linea_6 - 1).Item("CodDsn")
        TextBox34.Text = detDsn.Rows(Linea_6 - 1).Item("ESN")
        TextBox34.Focus()
        ' EstadoDetalle6 = 2 marks that an existing ESN line is loaded for editing.
        EstadoDetalle6 = 2
    End Sub

    ''' <summary>
    ''' After EliminarESN runs, the ESN and quantity inputs are cleared so the next ESN can be typed
    ''' straight away.
    ''' </summary>
    Private Sub pbEliminarEsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarEsn.Click
        EliminarESN()
        TextBox34.Text = ""
        TxtMoneda34.Text = ""
        TextBox34.Focus()
    End Sub


    'DSN
#End Region

    ''' <summary>
    ''' These handlers rebuild the grid style on every visibility change, both show and hide, and
    ''' then repaint the form.
    ''' </summary>
    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        MakeStyleTarjetas()
        Me.Refresh()
    End Sub

    Private Sub Panel8_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel8.VisibleChanged
        MakeStyleDSN()
        Me.Refresh()
    End Sub

    Private Sub Panel9_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel9.VisibleChanged
        MakeStyleSimcard()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Focus moves to the ESN quantity box before the style is built, so the ESN column width comes
    ''' from the current form width.
    ''' </summary>
    Private Sub Panel10_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel10.VisibleChanged
        TxtMoneda34.Focus()
        MakeStyleESN()
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Only a right click asks for administrator access. Saving is allowed (CondicionGrabar = True)
    ''' only when the dialog returns level 1; any other level turns it off.
    ''' </summary>
    Private Sub cmdGrabar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdGrabar.MouseDown
        If e.Button() = MouseButtons.Right Then
            Dim AccesoAdmin As New AccesoAdministrador
            AccesoAdmin.ShowDialog()
            ' NivelDevuelto is read after the modal dialog closes but before Dispose, while the
            ' dialog object is still usable.
            ValorDevuelto = AccesoAdmin.NivelDevuelto
            AccesoAdmin.Dispose()
            If ValorDevuelto = 1 Then
                CondicionGrabar = True
            Else
                CondicionGrabar = False
            End If

        End If
    End Sub


    ''' <summary>
    ''' Computes the last number of a prepaid card range from its first number. The range covers the
    ''' sale quantity CantidadAux minus the quantity already split into detTarjeta lines for the
    ''' current product.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim SumaCantidadDividida As Decimal = 0
        If TextBox5.Text.Trim.Length > 0 Then
            If IsNumeric(TextBox5.Text.Trim) = True Then
                detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                ' The filtered view holds only detTarjeta rows for the product in TextBox9.Tag;
                ' their Cantidad values are added up before the filter is cleared.
                For k As Long = 0 To detTarjeta.DefaultView.Count - 1
                    SumaCantidadDividida = SumaCantidadDividida + detTarjeta.DefaultView.Item(k).Item("Cantidad")
                Next
                detTarjeta.DefaultView.RowFilter = ""
                ' If earlier ranges already use the whole quantity (sum >= CantidadAux), the entry
                ' is rejected and both range boxes are emptied.
                If CantidadAux <= SumaCantidadDividida Then
                    Mensajes("La cantidad no puede sobrepasar el Total de Ventas..")
                    TextBox5.Text = ""
                    TextBox20.Text = ""
                    TextBox5.Focus()
                    Exit Sub
                End If

                If EstadoDetalle3 = 0 Then
                    ' Example: first number "000150", CantidadAux 10, already split 4, so 150 +
                    ' (10 - 1 - 4) = 155. The range 150 to 155 holds the remaining 6 cards.
                    TextBox20.Text = Val(TextBox5.Text) + (CantidadAux - 1 - SumaCantidadDividida)
                    If TextBox20.Text.Trim.Length <> TextBox5.Text.Trim.Length Then
                        ' Left-pads with zeros to the length of the first number, so "155" becomes
                        ' "000155". If the result is longer, the loop runs zero times.
                        For k As Long = 1 To TextBox5.Text.Trim.Length - TextBox20.Text.Trim.Length
                            TextBox20.Text = "0" & TextBox20.Text
                        Next
                    End If
                Else
                    TextBox20.Text = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the branch entered for the line. An empty box falls back to the branch held in
    ''' TextBox17. A typed branch number is looked up for its code, where 0 means not found.
    ''' </summary>
    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        Dim precioARedondear As Decimal
        If TextBox35.Text.Trim.Length = 0 Then
            TextBox35.Tag = TextBox17.Tag
            TextBox35.Text = TextBox17.Text
        Else
            TextBox35.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox35.Text, EmpCodigo)
            If TextBox35.Tag = 0 Then
                Mensajes("Código no Existe..")
                TextBox35.Text = ""
                TextBox35.Focus()
                Exit Sub
            End If

            ' Price and stock are recomputed only when the branch differs from the TextBox17
            ' branch. Otherwise the price already on the line is kept.
            If TextBox35.Tag <> TextBox17.Tag Then
                'Verifica que tenga lista de precio asignada el Cliente
                TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox35.Tag, TextBox36.Tag)
                'Sugiere los Precios Primero por el Numlista asignado al cliente

                If MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 And RetornarPrioridad = 0 Then
                    ' Retries the suggestion with branch 0 when the branch-specific lookup gave no
                    ' price, price changes are not allowed (MODIFICAPRECIO = 0) and no priority
                    ' list is set.
                    TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox36.Tag)
                    If TxtMoneda4.Text = 0 Then
                        Mensajes("Atención...El Producto no tiene un Precio Cargado...")
                    End If
                End If
                ' PrecioSinIva keeps the suggested price before any exempt-client adjustment.
                PrecioSinIva = TxtMoneda4.Text
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)


                'Agregado para revisar que el Usuario pueda modificar el precio en la grilla 
                precioventalista = TxtMoneda4.Text
                precioARedondear = IIf(CALCIVA = 0, TxtMoneda19.Text, TxtMoneda22.Text)
                If precioARedondear = 0 Then precioARedondear = 1

                If ClienteExento <> 1 Then
                    TxtMoneda4.Text = precioventalista
                Else
                    'modifique este if(ciento 23 de enero del 2006.
                    'pasaba el valor del producto dividido 1 caso que se este modificando el iva en todo el sistema.
                    'modificado porque cambio el iva
                    If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                    ' Exempt clients get the list price divided by the factor in TxtMoneda20, for
                    ' example 121 / 1.21 = 100. A zero factor is replaced by 1 to avoid dividing
                    ' by zero.
                    TxtMoneda4.Text = precioventalista / CDec(TxtMoneda20.Text)
                End If
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                precioventalista = TxtMoneda4.Text
                ' The stock check runs only for products whose CONTROLASTOCK value is nonzero.
                If funcion.Validar_Tabla("CONTROLASTOCK", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) <> 0 Then

                    dr = sentVentas.Producto_Sucursal(TextBox9.Tag, TextBox35.Tag)
                    ' With STOCKNEGATIVO = 0, a missing stock row, zero stock or a quantity above
                    ' stock clears the detail. With STOCKNEGATIVO set, the line passes in every
                    ' case.
                    If dr.HasRows = False And STOCKNEGATIVO = 0 Then
                        Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                        limpiarDetalle()
                        TextBox9.Focus()
                    Else
                        Dim Y As Decimal
                        ' Each returned stock row is checked on its own, and the requested
                        ' quantity in TxtMoneda3 is compared with that row's CANTIDAD.
                        While dr.Read()
                            Y = dr("CANTIDAD")
                            If Y = 0 And STOCKNEGATIVO = 0 Then
                                Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                                limpiarDetalle()
                                TextBox9.Focus()
                            Else
                                If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
                                If TxtMoneda3.Text > Y And STOCKNEGATIVO = 0 Then
                                    Mensajes("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                                    limpiarDetalle()
                                    TextBox9.Focus()
                                End If
                            End If
                        End While
                    End If
                    dr.Close()
                End If

                ' The line amount is computed only when saving is enabled and a quantity has been
                ' entered.
                If cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then
                    Dim xCant As Decimal = TxtMoneda3.Text
                    Dim xPrec As Decimal = TxtMoneda4.Text

                    ' MODIFICAPRECIO = 2 forbids a price below the list price; a lower price is
                    ' reset to precioventalista.
                    If MODIFICAPRECIO = 2 Then
                        If xPrec < precioventalista Then
                            Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                            TxtMoneda4.TextoSQL(precioventalista)
                            TxtMoneda4.Focus()
                        End If
                    End If

                    ' Quantity times price goes into TxtMoneda5 for exempt clients or when
                    ' TxtMoneda19 is 0, and into TxtMoneda6 otherwise. The other box is set to 0.
                    If ClienteExento <> 1 Then
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(xCant * xPrec)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(xCant * xPrec)
                        End If
                    Else
                        TxtMoneda5.TextoSQL(xCant * xPrec)
                        TxtMoneda6.Text = 0
                    End If
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Validates the price priority list for the line. An empty box takes the default
    ''' RetornarPrioridad and shows its number; a typed number is looked up for its code, where 0
    ''' means not found.
    ''' </summary>
    Private Sub TextBox36_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.Validated
        Dim precioARedondear As Decimal
        Dim iva As Decimal


        If TextBox36.Text.Trim.Length = 0 Then
            TextBox36.Tag = RetornarPrioridad
            TextBox36.Text = funcion.Descripcion_Tabla("NUMPRIORIDAD", "PRECIOPRIORIDAD", "CODPRIORIDAD", TextBox36.Tag, EmpCodigo)
        Else
            TextBox36.Tag = funcion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", TextBox36.Text, EmpCodigo)

            If TextBox36.Tag = 0 Then
                Mensajes("Código no Existe..")
                TextBox36.Text = ""
                TextBox36.Focus()
                Exit Sub
            End If
        End If

        ' Prices are re-suggested only when a default list exists and a different list was chosen.
        ' When RetornarPrioridad is 0, this whole block is skipped.
        If CBool(TextBox36.Tag <> RetornarPrioridad And RetornarPrioridad <> 0) Then
            If TextBox35.Text.Trim.Length > 0 Then
                'modifica sobre las sucursales para sacar los precios
                If funcion.Validar_Tabla("CODPRIORIDAD", "PRECIO", "CODPRIORIDAD = " & CLng(Val(TextBox36.Tag)) & " " & " AND CODPRODUCTO = " & CLng(Val(TextBox9.Tag)) & " AND CODEMPRESA = " & EmpCodigo & " ---", "", EmpCodigo) = 0 Then
                    Mensajes("Este Producto no tiene cargado Precio para la Lista " & TextBox36.Text & " ")
                    TextBox36.Focus()
                    Exit Sub
                End If
            Else
                If funcion.Validar_Tabla("CODPRIORIDAD", "PRECIO", "CODPRIORIDAD = " & CLng(Val(TextBox36.Tag)) & " " & " AND CODPRODUCTO = " & CLng(Val(TextBox9.Tag)) & " AND CODEMPRESA = " & EmpCodigo & " ---", "", EmpCodigo) = 0 Then
                    Mensajes("Este Producto no tiene cargado Precio para la Lista " & TextBox36.Text & " ")
                    TextBox36.Focus()
                    Exit Sub
                End If
            End If
            TxtMoneda33.Text = 0
            ' The suggestion uses the TextBox17 branch, not TextBox35, and TxtMoneda33 is reset to
            ' 0 first.
            TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox36.Tag)
            'Sugiere los Precios Primero por el Numlista asignado al cliente

            If MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 And RetornarPrioridad = 0 Then
                TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox36.Tag)
                If TxtMoneda4.Text = 0 Then
                    Mensajes("Atención...El Producto no tiene un Precio Cargado...")
                End If
            End If
            PrecioSinIva = TxtMoneda4.Text
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            'Agregado para revisar que el Usuario pueda modificar el precio en la grilla 
            precioventalista = TxtMoneda4.Text

            precioARedondear = IIf(CALCIVA = 0, TxtMoneda19.Text, TxtMoneda22.Text)
            If precioARedondear = 0 Then precioARedondear = 1
            If ClienteExento <> 1 Then
                TxtMoneda4.Text = precioventalista
            Else
                'modifique este if(ciento 23 de enero del 2006.
                'pasaba el valor del producto dividido 1 caso que se este modificando el iva en todo el sistema.
                'modificado porque cambio el iva

                If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                TxtMoneda4.Text = precioventalista / CDec(TxtMoneda20.Text)
            End If
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            precioventalista = TxtMoneda4.Text

            ' Same minimum-price rule and amount split as the branch handler, but with no stock
            ' check.
            If cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then
                Dim xCant As Decimal = TxtMoneda3.Text
                Dim xPrec As Decimal = TxtMoneda4.Text

                If MODIFICAPRECIO = 2 Then
                    If xPrec < precioventalista Then
                        Mensajes("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        TxtMoneda4.Focus()
                    End If
                End If

                If ClienteExento <> 1 Then
                    If TxtMoneda19.Text = 0 Then
                        TxtMoneda5.TextoSQL(xCant * xPrec)
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(xCant * xPrec)
                    End If
                Else
                    TxtMoneda5.TextoSQL(xCant * xPrec)
                    TxtMoneda6.Text = 0
                End If
            End If
        End If

    End Sub

#Region "Vender Tarjeta Prepago y Simcard"

    ''' <summary>
    ''' Deletes the SIM card line whose 1-based number is in Linea_7, after a Yes/No confirmation.
    ''' With no rows, it only returns focus to the SIM card input.
    ''' </summary>
    Private Sub EliminarSimCard()
        If detSimcard.Rows.Count = 0 Then
            TextBox19.Focus()
            Exit Sub
        Else
            ' Linea_7 = 0 means no line is selected, so nothing happens.
            If Linea_7 <> 0 Then
                Dim dlg As New frmMensaje
                dlg.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") & " "
                dlg.ShowDialog()

                If dlg.DialogResult = DialogResult.Yes Then
                    Dim ds As New DataSet
                    Dim k As Integer = Linea_7 - 1
                    ' Delete removes a newly added row outright but leaves an already stored row
                    ' in Rows as Deleted. The renumbering therefore has to skip deleted rows.
                    detSimcard.Rows(k).Delete()
                    EstadoDetalle7 = 1  'Dice que hubo una modificacion.
                    Linea_7 = 0

                    'renumera las lineas
                    Dim l As Integer
                    For l = 0 To detSimcard.Rows.Count - 1
                        'renumera las lineas
                        If detSimcard.Rows(l).RowState <> DataRowState.Deleted Then
                            detSimcard.Rows(l).Item("Lin") = l + 1
                        End If
                    Next l

                    ' When no rows remain, the grid's style and data source are removed before the
                    ' style is rebuilt.
                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.TableStyles.Clear()
                        dgSimcard.DataSource = Nothing
                    End If


                    MakeStyleSimcard()

                    TextBox19.Text = ""
                    TextBox37.Text = ""
                    TextBox19.Focus()

                Else
                    ' Answering No sets EstadoDetalle7 to 2 instead of the modified flag 1.
                    EstadoDetalle7 = 2
                End If
                ' The dialog is disposed on both answers.
                dlg.Dispose()
            End If
        End If
    End Sub

    Private Sub pbEliminarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
        EliminarSimCard()
    End Sub

    Private Sub pbAgregarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
        CargarSimCard()

    End Sub
#End Region


End Class
End Namespace
