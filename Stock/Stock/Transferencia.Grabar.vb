' Handles entry, validation and saving of a stock transfer between two branches on a Windows form.
' Nuevo resets the form to insert mode and Modificar switches it to modify mode; that mode is held
' in cmdGrabar's caption, which Grabar reads to choose between sentTransferencia.insertar and
' Modificar. Detail rows live in the dettransferencia table, and both Modificar and Grabar check
' every row against the product's last inventory date in the origin and destination branches. The
' hidden txtFocus box acts as a dispatcher: code writes a marker string into it and focuses it,
' and its GotFocus handler runs the matching detail routine.
Imports stock.sentTransferencia
Imports stock.Funciones
Imports stock.sentFuncion
Imports stock.sentComprobante
Imports stock.Mensajes
Imports stock.sentProveedor
Imports stock.sentProduc
Imports stock.sentPrecioVenta

Namespace stock
Partial Public Class Transferencia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the product and amount boxes of the current detail line, then rebuilds the data
    ''' set and grid style and rebinds dgDetalle to dettransferencia. For the selected cell, with 5
    ''' rows ultimafila becomes 4 and the current cell is set to row 3, column 0.
    ''' </summary>
    Sub agregarDetalle()
        Dim i As Integer
        Dim colGris As Color
        Dim colTextBox1 As Color
        Dim colTextBox2 As Color
        Dim colTextBox3 As Color
        Dim colTextBox4 As Color
        If TextBox9.Text.Length = 0 Then
            Mensaje("Debe cargar un Producto")
            TextBox9.Focus()
            Exit Sub
        End If
        ' Blank amount boxes get 0 first, so the numeric comparisons below have a value to convert
        ' instead of an empty string.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If
        If TxtMoneda5.Text = "" Then
            TxtMoneda5.Text = 0
        End If

        ' Quantity is checked before cost, so when both are zero the user is sent to the quantity
        ' box.
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Costo")
            TxtMoneda4.Focus()
            Exit Sub
        End If

        If TxtMoneda3.Text = 0 And TxtMoneda4.Text = 0 Then
            Mensaje("Debe cargar valores numéricos en una columna")
            TxtMoneda3.Focus()
            Exit Sub
        End If

        Call MakeDataSet()
        Call MakeDataStyle()

        dgDetalle.DataSource = myDataSet.tables("dettransferencia")
        ultimafila = dettransferencia.Rows.Count - 1
        ' DataGridCell takes the row index first, then the column.
        Dim obj As New System.Windows.Forms.DataGridCell(ultimafila - 1, 0)
        dgDetalle.CurrentCell = obj
    End Sub

    '-----------------------------------------------------------------------------------
    ' funcion que devuelve un string con los caracteres recibidos verificando contra una lista 
    ' de caracteres validos que se pasa como parametro.
    Public Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String
        ' resultado starts as Nothing, so an empty text, or one with no valid characters, returns
        ' Nothing rather than an empty string. Example: text "a1-2" with ValidChars "0123456789"
        ' keeps "1" and "2" and returns "12".
        Dim i As Integer
        Dim resultado As String
        ' recorrer todos los caracteres
        For i = 1 To Len(text)

            ' si el caracter esta en la lista de validos
            If InStr(ValidChars, Mid(text, i, 1)) <> 0 Then

                ' agregarlo a la cadena de salida
                resultado = resultado + Mid(text, i, 1)

            End If
        Next
        ' Assigning to the function name sets the return value; neither ByRef argument is changed.
        FilterString = resultado
    End Function


    ''' <summary>
    ''' Does not call agregarNuevoDetalle itself; it writes the marker and moves focus to txtFocus
    ''' so txtFocus_GotFocus does the work.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        Me.txtFocus.Text = "agregarNuevoDetalle()"
        Me.txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' The marker "linea" adds the typed line and then starts a new one, and
    ''' "agregarNuevoDetalle()" only starts a new one. Because the second If reads the text after
    ''' the first block rewrote it, "linea" runs agregarDetalle and agregarNuevoDetalle in the same
    ''' call and ends with focus on TextBox9. Any other text does nothing.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            Call agregarDetalle()
            txtFocus.Text = "agregarNuevoDetalle()"
            Call txtFocus.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            Call agregarNuevoDetalle()
            Call TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Draws a tab-shaped frame of six line controls around objeto, shown or hidden by Mostrar.
    ''' objeto is late-bound and must expose Location, Width and Height at run time.
    ''' </summary>
    Sub MoverLinea(ByVal objeto As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        ' Example: objeto at (100,50), 80 wide and 20 high. Linea1 runs down the left from y=25,
        ' Linea2 is the bottom edge at y=69, Linea3 is the right side from y=48. Linea4 is a short
        ' top segment from x=164, Linea5 rises from x=162 up to y=25, and Linea6 closes the tab at
        ' y=25 from x=98, 64 wide.
        Linea1.SetBounds(objeto.Location.X - 2, objeto.Location.Y - 25, 3, 45)
        Linea2.SetBounds(objeto.Location.X - 2, objeto.Location.Y + 19, objeto.Width + 4, 3)
        Linea3.SetBounds(objeto.Location.X + objeto.Width - 1, objeto.Location.Y - 2, 3, objeto.Height + 2)
        Linea4.SetBounds(objeto.Location.X + objeto.Width - 16, objeto.Location.Y - 2, 15, 3)
        Linea5.SetBounds(objeto.Location.X + objeto.Width - 18, objeto.Location.Y - 25, 3, 25)
        Linea6.SetBounds(objeto.Location.X - 2, objeto.Location.Y - 25, objeto.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' Resets the form to insert mode and is called at the end of every successful Grabar. The
    ''' origin branch defaults to the user's branch, and the caption "&amp;Grabar" is what Grabar
    ''' tests for the insert path.
    ''' </summary>
    Private Sub Nuevo()
        Call limpiar()
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If
        If TextBox13.Text = "" Then
            TextBox13.Text = funFecha()
        End If
        Call limpiarDetalle()
        Me.TextBox2.Focus()
        Call MakeTable()
        Call MakeDataStyle()
        myDataSet = New System.Data.DataSet("dettransferencia")
        dgDetalle.DataSource = myDataSet.tables("dettransferencia")
        Call MonedaPredeterminada()
        Me.txtFocus.Text = "agregarNuevoDetalle()"
        TextBox3.Text = ""
        TextBox4.Text = ""
        TxtMoneda12.Text = ""
        ' The branch code goes into the Tag, which the inventory checks and the save calls use.
        ' Its display number goes into Text, which Grabar compares to reject the same origin and
        ' destination.
        TextBox2.Tag = Principal.SucCodigo
        TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, Principal.EmpCodigo)
        CargarVentasConfig()
        Label20.Text = ""
        Call DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox12.Text = "Traslado locales empresa"
    End Sub
    ''' <summary>
    ''' Reads the company's sales configuration and keeps StockNegativo from the last row read.
    ''' Every error is swallowed, so a failed lookup leaves StockNegativo at its previous value; the
    ''' inner Finally closes the reader even when reading fails.
    ''' </summary>
    Sub CargarVentasConfig()
        Try
            dr = sentventas.BuscarConfiguracion(Principal.EmpCodigo)
            Dim sDescripcion As String
            Try
                While dr.Read
                    StockNegativo = dr("StockNegativo")
                End While
            Catch ex As Exception
            Finally
                dr.Close()
            End Try
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Before entering modify mode, rejects the transfer if the voucher date in TextBox5 is earlier
    ''' than any product's last inventory in the origin (TextBox2.Tag) or destination (TextBox7.Tag)
    ''' branch. It also rejects it if an accounting entry already exists in MOVIASIENTOMOVI. Only a
    ''' Yes answer sets the caption "&amp;GrabarMod.", which Grabar reads as the modify path.
    ''' </summary>
    Private Sub Modificar()
        'Validar ultimo inventario
        Dim i As Integer
        Dim t As Integer = dettransferencia.Rows.Count
        For i = 1 To t
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(dettransferencia.Rows(i - 1)("codproducto"), TextBox2.Tag)
            ' An empty result means the product has no inventory in that branch, so the date check
            ' is skipped. A voucher date one day before the last inventory stops the loop at that
            ' product.
            If ultimoinventario <> "" Then
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + dettransferencia.Rows(i - 1)("codigo") + "...!")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(dettransferencia.Rows(i - 1)("codproducto"), TextBox7.Tag)
            If ultimoinventario <> "" Then
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + dettransferencia.Rows(i - 1)("codigo") + "...!")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Next
        ' Val turns a blank or non-numeric code into 0, and CLng makes it whole, so the SQL
        ' condition always receives a number.
        If sentFuncion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim)) & " ") > 0 Then
            Mensaje("Esta transferencia no se puede modificar porque ya fue generado el asiento correspondiente")
            Exit Sub
        End If
        Dim mymensajes As New frmMensaje
        mymensajes.lblMensaje.Text = "Desea modificar el Comprobante"
        mymensajes.ShowDialog()
        If mymensajes.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            Call DeshabilitarBotones()
            cmdGrabar.Text = "&GrabarMod."
        End If
        ' TextBox11_Validated runs whatever the answer was, with Nothing as sender and event args.
        TextBox11_Validated(Nothing, Nothing)
        mymensajes.Dispose()
    End Sub
    ''' <summary>
    ''' Validations run in a fixed order and stop at the first failure, focusing the offending box.
    ''' After that the caption selects insert or modify. A successful save ends with Nuevo; a failed
    ''' save exits early, keeping the data and caption so the user can retry.
    ''' </summary>
    Private Sub Grabar()
        Dim i As Integer
        Dim colGris As Color
        Dim colTextBox1 As Color
        Dim colTextBox2 As Color
        Dim colTextBox3 As Color
        Dim colTextBox4 As Color

        If TextBox2.Tag = 0 Then
            Mensaje("Debe indicar la sucursal de origen")
            TextBox2.Focus()
            Exit Sub
        End If


        If TextBox7.Tag = 0 Then
            Mensaje("Debe indicar la sucursal de destino")
            TextBox7.Focus()
            Exit Sub
        End If


        ' Compares the displayed branch numbers, not the Tags.
        If TextBox7.Text = TextBox2.Text Then
            Mensaje("El origen no puede ser igual al destino...Verifique!!!")
            TextBox7.Focus()
            Exit Sub
        End If


        If TextBox6.Tag = 0 Then
            Mensaje("No ha seleccionado una moneda para este Comprobante")
            TextBox6.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text = "" Then
            Mensaje("No ha cargado una Cotización1")
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("No ha cargado una Cotización2")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        ' TxtMoneda7 holds kilometres travelled; non-numeric, zero and negative values are
        ' refused.
        If Not IsNumeric(TxtMoneda7.Text) Then
            Mensaje("Debe cargar una cantidad de kilometros recorridos válida")
            TxtMoneda7.Focus()
            Exit Sub
        Else
            If CDec(TxtMoneda7.Text) > 0 Then
            Else
                Mensaje("Debe cargar una cantidad de kilometros recorridos mayor a 0")
                TxtMoneda7.Focus()
                Exit Sub
            End If
        End If
        Dim Cuenta As Integer = dettransferencia.Rows.Count
        If Cuenta = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If
        ' Voucher types "CONSI" and "DEVCO" need a client in TextBox8.
        If TextBox3.Text = "CONSI" Or TextBox3.Text = "DEVCO" Then
            If TextBox8.Text = "" Then
                Mensaje("Debe ingresar el cliente el cliente")
                TextBox8.Focus()
                Exit Sub
            End If
        End If
        'Validar ultimo inventario
        Dim t As Integer = dettransferencia.Rows.Count
        ' Same inventory-date rule as in Modificar, applied to both branches for every detail row
        ' before anything is written.
        For i = 1 To t
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(dettransferencia.Rows(i - 1)("codproducto"), TextBox2.Tag)
            If ultimoinventario <> "" Then
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + dettransferencia.Rows(i - 1)("codigo") + "...!")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(dettransferencia.Rows(i - 1)("codproducto"), TextBox7.Tag)
            If ultimoinventario <> "" Then
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + dettransferencia.Rows(i - 1)("codigo") + "...!")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Next

        ' Each amount box is handed its own current text before its TxtMonedaBase value is read by
        ' the save calls below.
        TxtMoneda1.TextoText(TxtMoneda1.Text)
        TxtMoneda2.TextoText(TxtMoneda2.Text)
        TxtMoneda3.TextoText(TxtMoneda3.Text)
        TxtMoneda4.TextoText(TxtMoneda4.Text)
        TxtMoneda5.TextoText(TxtMoneda5.Text)
        TxtMoneda6.TextoText(TxtMoneda6.Text)
        TxtMoneda12.TextoText(TxtMoneda12.Text)

        ' Duplicate check, for inserts only: a transfer with the same number, voucher type and
        ' NroTimbrado for the company blocks the save. Single quotes in NroTimbrado are doubled so
        ' the value stays one SQL string literal.
        If cmdGrabar.Text = "&Grabar" Then

            Dim coditem As Long
            coditem = TextBox3.Tag
            Dim existe As Long = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, Principal.EmpCodigo.ToString & " AND CODCOMPROBANTE = " & coditem & " and nrotimbrado = '" & Replace(NroTimbrado, "'", "''") & "' ")
            If existe > 0 Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If

        ' Translates the selected client type number into its code in the Tag; with no selection,
        ' the Tag keeps its previous value.
        If ComboBox1.SelectedValue <> "" Then
            ComboBox1.Tag = sentFuncion.Validar_Tabla("codTIPOCLIENTE", "TIPOCLIENTE", "numTIPOCLIENTE", ComboBox1.SelectedValue, Principal.EmpCodigo)
        End If

        If cmdGrabar.Text = "&Grabar" Then
            TextBox1.Text = senttransferencia.insertar(1, TextBox6.Tag, Principal.UsuCodigo, Principal.EmpCodigo, TextBox2.Tag, TextBox7.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, dettransferencia, Principal.IpMaquina, Principal.SucCodigo, ComboBox1.Tag, TextBox11.Tag, NroTimbrado, TextBox12.Text, TextBox13.Text, TextBox14.Tag, TextBox15.Tag, TextBox16.Tag, TextBox17.Tag, TxtMoneda7.TxtMonedaBase, Serie, InicioValidezTimbrado, Principal.IpMaquina, Principal.IpMaquinaSuc, Principal.PuntoExpedicion)
            ' insertar returns the new transfer code; 0 means nothing was stored.
            If CDbl(TextBox1.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
            ' Reads back the number actually stored for the new code. If it differs from what was
            ' typed, TextBox4 is updated and the user is told, e.g. typed 105 but stored 106
            ' reports 106.
            numero = sentFuncion.Descripcion_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox1.Text, Principal.EmpCodigo)
            'Funcion para enviar comprobante electronico
            EnviarComprobanteElectronico(TextBox1.Text, Principal.SucCodigo)
            If numero <> TextBox4.Text Then
                TextBox4.Text = numero
                Mensaje("Registro grabado con Numero de Comprobante: " & numero)
            Else
                Mensaje("Registro grabado correctamente")
            End If
        End If
        If cmdGrabar.Text = "&GrabarMod." Then
            ' A False result keeps the caption "&GrabarMod.", so a retry modifies again.
            If Not senttransferencia.Modificar(TextBox1.Text, TextBox6.Tag, Principal.UsuCodigo, Principal.EmpCodigo, TextBox2.Tag, TextBox7.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, dettransferencia, ComboBox1.Tag, NroTimbrado, TextBox12.Text, TextBox13.Text, TextBox14.Tag, TextBox15.Tag, TextBox16.Tag, TextBox17.Tag, TxtMoneda7.TxtMonedaBase, Principal.SucCodigo, TextBox8.Tag) Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            Else
                Mensaje("Registro modificado correctamente")
            End If

            ' Clearing the caption leaves neither save path active until Nuevo sets "&Grabar"
            ' again a few lines below.
            cmdGrabar.Text = ""
        End If
        Call HabilitarBotones()

        Dim WndDisplay As Integer = 1
        ' Voucher types with ELECTRONICO = 1 are not printed here, and every other type goes to
        ' impresiondirecta. The electronic send already happened in the insert path.
        If sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo) = 1 Then
        Else
            ' Using prepared custom print settings
            impresiondirecta()
        End If
        ' End of print ------------------------------------------------------------------------------------------------
        Call Nuevo()
    End Sub
    ''' <summary>
    ''' Discards the transfer on screen by removing the detail rows, clearing the inputs and
    ''' re-enabling the buttons. The cmdGrabar caption is not touched. CargarDatos is set to True
    ''' before VerificarDatos runs.
    ''' </summary>
    Private Sub Cancelar()

        dettransferencia.Clear()
        Call limpiarDetalle()
        Call limpiar()

        Call HabilitarBotones()
        CargarDatos = True
        VerificarDatos()

        Call cmdNuevo.Focus()
    End Sub
End Class
End Namespace
