' Runs the stock-transfer voucher form: it starts a blank voucher, unlocks one for editing,
' validates and saves it behind an authorization dialog, deletes it, and steps through loaded
' records. The caption of cmdGrabar is the mode flag. Nuevo sets "&Grabar", Modificar sets
' "&GrabarMod.", and Grabar reads it to choose between insert and update, then resets the form
' through Nuevo. Modificar, Grabar and Eliminar each reject a voucher dated before the last
' inventory of any detail product at the origin or destination branch. Under Option Compare Text
' every string equality below ignores case, including the origin/destination comparison and the
' caption checks.
Option Compare Text
Imports BD.Datos
Imports CrystalDecisions.CrystalReports.Engine
Namespace stock
Partial Public Class TransferenciaCOPIA
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Draws a frame of six lines around control a, which is late-bound, so it must expose
    ''' Location, Width and Height. Linea6, Linea5 and Linea4 form a raised tab above the control's
    ''' left part, and Linea1, Linea2 and Linea3 close the remaining sides.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' The lines are raised first so they paint above a and its neighbours rather than behind
        ' them.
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

        ' For a at (100,50) with Width 80, Linea1 starts at x=98, y=25 and runs 45 pixels down.
        ' Linea2 lies at y=69 and is 84 wide, Linea6 spans x 98 to 162 at y=25, Linea5 drops from
        ' y=25 at x=162, and Linea4 joins it at y=48 to Linea3 at x=179.
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds((a.Location.X + a.Width) - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds((a.Location.X + a.Width) - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds((a.Location.X + a.Width) - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub
    ''' <summary>
    ''' Puts the form into new-voucher mode: it clears the fields, rebuilds the detail grid and sets
    ''' the caption that makes Grabar insert.
    ''' </summary>
    Private Sub Nuevo()

        limpiar()
        ' The voucher date is today's date and cannot be edited. TextBox12 is filled only when
        ' blank, so a value already entered there survives.
        TextBox5.Text = funFecha()
        TextBox5.ReadOnly = True
        If TextBox12.Text = "" Then
            TextBox12.Text = funFecha()
        End If

        limpiarDetalle()
        TextBox2.Focus()
        MakeTable()
        MakeDataStyle()
        myDataSet = New System.Data.DataSet("dettransferencia")
        dgDetalle.DataSource = myDataSet.tables("dettransferencia")
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        TextBox3.Text = ""
        TextBox4.Text = ""
        TxtMoneda12.Text = ""
        Label20.Text = ""
        ' Buttons stay disabled until Grabar or Cancelar calls HabilitarBotones.
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        lblRemision.Visible = False
        btnRemision.Visible = False

    End Sub
    ''' <summary>
    ''' Unlocks the current voucher for editing only when the inventory-date checks pass and no
    ''' accounting entry references it. The actual update happens later in Grabar.
    ''' </summary>
    Private Sub Modificar()

        Dim i As Integer
        Dim X As Integer
        X = dettransferencia.Rows.Count
        ' Rows are read as Rows(i - 1) because the counter is 1-based. With no detail rows the
        ' loop does not run.
        For i = 1 To X 'Para revisar los elementos 
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(dettransferencia.Rows(i - 1)("codproducto"), TextBox2.Tag)
            ' An empty result means the product has no inventory at that branch, so there is no
            ' date limit.
            If ultimoinventario <> "" Then
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " & dettransferencia.Rows(i - 1)("codigo") & "...!")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
            ultimoinventario = ""
            ' The same check is repeated against the destination branch, because the transfer
            ' moves stock at both ends.
            ultimoinventario = sentFuncion.fechaUltimoInventario(dettransferencia.Rows(i - 1)("codproducto"), TextBox7.Tag)
            If ultimoinventario <> "" Then
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " & dettransferencia.Rows(i - 1)("codigo") & "...!")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Next
        ' A positive maximum from MOVIASIENTOMOVI means an accounting entry already points at this
        ' transfer code. Val turns a blank code into 0.
        If Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & Val(TextBox1.Text.Trim) & " ") > 0 Then
            Mensaje("Esta transferencia no se puede modificar porque ya fue generado el asiento correspondiente")
        Else
            Dim fdf As New frmMensaje
            fdf.lblMensaje.Text = "Desea modificar el Comprobante"
            fdf.ShowDialog()
            If fdf.DialogResult = Windows.Forms.DialogResult.Yes Then
                DeshabilitarBotones()
                ' This caption routes the next Grabar call to senttransferencia.Modificar instead
                ' of insertar.
                cmdGrabar.Text = "&GrabarMod."
            End If
            fdf.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Validates the header and detail, asks for authorization, and then inserts or updates
    ''' according to the cmdGrabar caption. Any failed check shows a message, focuses the offending
    ''' field and leaves without saving.
    ''' </summary>
    Private Sub Grabar()
        ' A Tag of 0 marks a lookup field with no selection. The same rule holds for the
        ' destination, driver, vehicle and currency fields.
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
        If TextBox11.Tag = 0 Then
            Mensaje("Debe ingresar Chofer")
            TextBox11.Focus()
            Exit Sub
        End If
        If TextBox32.Tag = 0 Then
            Mensaje("Debe ingresar Vehiculo")
            TextBox32.Focus()
            Exit Sub
        End If

        ' Compares the displayed branch names, not their Tags. Under Option Compare Text, names
        ' that differ only in case count as the same branch.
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
        ' The comma is swapped for a dot so Val reads "12,5" as 12.5. Val stops at the first
        ' non-numeric character, so a blank or "0" yields 0 and is rejected.
        If Val(TextBox40.Text.Trim.Replace(",", ".")) = 0 Then
            Mensaje("No ha cargado los kilometros a Recorrer")
            TextBox40.Focus()
            Exit Sub
        End If
        ' An empty detail table is rejected before the per-product inventory checks.
        Dim num As Integer = dettransferencia.Rows.Count
        If num = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        Dim i As Integer
        Dim X As Integer
        X = dettransferencia.Rows.Count
        For i = 1 To X 'Para revisar los elementos 
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(dettransferencia.Rows(i - 1)("codproducto"), TextBox2.Tag)
            If ultimoinventario <> "" Then
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " & dettransferencia.Rows(i - 1)("codigo") & "...!")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(dettransferencia.Rows(i - 1)("codproducto"), TextBox7.Tag)
            If ultimoinventario <> "" Then
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " & dettransferencia.Rows(i - 1)("codigo") & "...!")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Next
        TxtMoneda1.TextoText(TxtMoneda1.Text)
        TxtMoneda2.TextoText(TxtMoneda2.Text)
        TxtMoneda3.TextoText(TxtMoneda3.Text)
        TxtMoneda4.TextoText(TxtMoneda4.Text)
        TxtMoneda6.TextoText(TxtMoneda6.Text)
        TxtMoneda12.TextoText(TxtMoneda12.Text)
        ' The duplicate-number check runs only for a new voucher. A positive result from
        ' Validar_Tabla for this number, company and voucher type (TextBox3.Tag) means the number
        ' is already taken.
        If cmdGrabar.Text = "&Grabar" Then
            Dim Tag_codigo As Long
            Tag_codigo = TextBox3.Tag
            Dim resp As Long
            resp = Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo.ToString & " AND CODCOMPROBANTE = " & Tag_codigo & " ", True)
            If resp > 0 Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If
        ' Cleared before the dialog so a previous user's code is never passed to the save calls.
        usuarioTransferencia = 0
        ' The Using block disposes the authorization dialog on every exit path, including the Exit
        ' Sub branches.
        Using P As New AccesoAutorizado
        P.ShowDialog()
        ' A True Tag means the dialog accepted credentials. Entrar_OpciondeMenu then checks that
        ' user's permission on the "Transferencia" module, and 0 denies it.
        If P.Tag = True Then
            '**************ACCESSO AUTORIZADO************
            Dim acceso As Long
            ModuloCodigo = "Transferencia"
            acceso = Entrar_OpciondeMenu(P.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas)
            If (acceso = 0) Then
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                Exit Sub
            Else
                usuarioTransferencia = P.TextBox1.Tag
                If cmdGrabar.Text = "&Grabar" Then
                    ' insertar returns the new transfer code, and 0 signals failure. The code is
                    ' written into TextBox1 for the printing and number lookup that follow.
                    TextBox1.Text = senttransferencia.insertar(1, TextBox6.Tag, usuarioTransferencia, EmpCodigo, TextBox2.Tag, TextBox7.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TextBox12.Text, TxtMoneda1.TxtMonedaBase(), TxtMoneda2.TxtMonedaBase(), TxtMoneda12.TxtMonedaBase(), _
                                                         dettransferencia, IpMaquina, SucCodigo, TextBox8.Tag, TextBox11.Tag, TextBox39.Text, TextBox40.Text _
                                                         , TextBox41.Text, TextBox42.Text, Val(TextBox32.Tag), TextBox18.Text)
                    If TextBox1.Text = 0 Then
                        Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Else
                        ' Vouchers of type "REM" are printed through Reimprimir with the new code
                        ' and type. All other types use ImprimirComprobante.
                        If TextBox3.Text.Trim = "REM" Then
                            Reimprimir(TextBox1.Text, TextBox3.Tag)
                        Else
                            ImprimirComprobante()
                        End If
                        ' The stored number is read back because it can differ from the one typed
                        ' in TextBox4. When it does, the user is told the number actually
                        ' assigned.
                        numero = Descripcion_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox1.Text, EmpCodigo, True)
                        If numero <> TextBox4.Text Then  'Si es que hay cambios en el "correlativo"
                            Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                        Else
                            Mensaje("Registro grabado correctamente")
                        End If
                    End If
                End If
                ' This is a separate If rather than an ElseIf. After an insert the caption is
                ' still "&Grabar", so this block is skipped.
                If cmdGrabar.Text = "&GrabarMod." Then

                    If senttransferencia.Modificar(TextBox1.Text, TextBox6.Tag, usuarioTransferencia, EmpCodigo, TextBox2.Tag, TextBox7.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, _
                                                   TxtMoneda1.TxtMonedaBase(), TxtMoneda2.TxtMonedaBase(), TxtMoneda12.TxtMonedaBase(), dettransferencia, TextBox11.Tag, TextBox39.Text, TextBox40.Text, TextBox41.Text, TextBox42.Text, Val(TextBox32.Tag), TextBox18.Text) = False Then

                        Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                    Else
                        Mensaje("Registro modificado correctamente")
                    End If

                    cmdGrabar.Text = ""
                End If
                ' Both paths end here. Calling Nuevo resets the caption to "&Grabar", so the form
                ' returns to insert mode even after an update.
                HabilitarBotones()
                CargarDatos = True
                VerificarDatos()
                Nuevo()
            End If
        Else
            ' Reached when the authorization dialog is closed without accepted credentials.
            MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        End Using
    End Sub
    ''' <summary>
    ''' Discards the on-screen voucher and its detail rows without touching the database, then
    ''' re-enables the buttons.
    ''' </summary>
    Private Sub Cancelar()
        dettransferencia.Clear()
        limpiarDetalle()
        limpiar()
        HabilitarBotones()
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Deletes the current transfer after the inventory-date checks, but refuses if it is linked to
    ''' an approved electronic remission or to an accounting entry.
    ''' </summary>
    Private Sub Eliminar()

        Dim i As Integer
        Dim X As Integer
        X = dettransferencia.Rows.Count
        For i = 1 To X 'Para revisar los elementos 
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(dettransferencia.Rows(i - 1)("codproducto"), TextBox2.Tag)
            If ultimoinventario <> "" Then
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " & dettransferencia.Rows(i - 1)("codigo") & "...!")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(dettransferencia.Rows(i - 1)("codproducto"), TextBox7.Tag)
            If ultimoinventario <> "" Then
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " & dettransferencia.Rows(i - 1)("codigo") & "...!")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Next

        ' The EXISTS subquery looks for any REMISIONDE row with state 'Aprobado' under a remission
        ' tied to this transfer. One such row is enough to block deletion.
        If Maximo("V.CODREMISION", "REMISION V WHERE EXISTS (SELECT 1 FROM REMISIONDE WHERE V.CODREMISION = CODREMISION AND ESTADOSET = 'Aprobado')  AND CODTRANSFERENCIA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Este transferencia no se puede eliminar porque esta asociada a una Remision Electrónica Aprobada")
            Exit Sub
        End If

        If Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & Val(TextBox1.Text.Trim) & " ") > 0 Then
            Mensaje("Este transferencia no se puede eliminar porque ya fue generado el asiento correspondiente")
        Else
            Dim a As New frmMensaje
            a.lblMensaje.Text = "Desea eliminar el Comprobante"
            a.ShowDialog()
            If a.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' The origin and destination branches and the detail rows are passed along with
                ' the code so the deletion can act on both branches' stock.
                If senttransferencia.eliminar(TextBox1.Text, TextBox2.Tag, TextBox7.Tag, dettransferencia) Then
                    Mensaje("Registro eliminado correctamente")
                    CargarDatos = True
                    limpiar()
                    limpiarDetalle()
                    Me.cmdNuevo.Select()
                    ' Rebuilds an empty detail grid the same way Nuevo does, but leaves the
                    ' caption and buttons as they are.
                    MakeTable()
                    MakeDataStyle()
                    myDataSet = New System.Data.DataSet("dettransferencia")
                    dgDetalle.DataSource = myDataSet.tables("dettransferencia")
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            a.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Moves to the first record of dsRecorrer's "Table" and rebinds the header fields. The other
    ''' navigation methods follow the same steps.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = False
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            ' Detail rows are loaded only when the bound record yields a transfer code.
            CargarDetalle()
        End If
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = False
        VerificarDatos()

        ' The binding manager clamps Position to the valid range, so stepping past the last record
        ' stays on it. Anterior behaves the same at the first record.
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub
    Public Sub Anterior()
        EstadoDetalle = False
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = False
        VerificarDatos()

        ' Count - 1 is the index of the last record in the bound table.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub

End Class
End Namespace
