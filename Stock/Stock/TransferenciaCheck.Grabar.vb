' Saves, modifies, deletes, cancels and browses stock transfer vouchers between two branches, with
' a grid of detail rows in dettransferencia. The caption of cmdGrabar is shared mode state: Nuevo
' sets "&Grabar" (insert), Modificar sets "&GrabarMod." (modify), and Grabar branches on it and
' then clears it. Text in txtFocus works as a deferred command that its GotFocus handler runs.
' Navigation first reloads dsRecorrer through VerificarDatos when CargarDatos is set, then moves
' the binding position and loads the detail. Option Compare Text makes every "=" string comparison
' here case-insensitive.
Option Compare Text
Imports BD.Datos
Imports System.Data.OleDb
Imports Funcion.Funcion
Imports System.Drawing.Printing
Imports SentTransferencia.transferencia

Namespace stock
Partial Public Class TransferenciaCheck
    Inherits System.Windows.Forms.Form
#Region "variables de la clase"
    ''' <summary>
    ''' Voucher number read back from the database after an insert, compared with TextBox4 to tell
    ''' the user whether the stored number differs from the typed one.
    ''' </summary>
    Dim numero As String
    ''' <summary>
    ''' Reset to 0 by every navigation method before it moves.
    ''' </summary>
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' Authorized user code from the access dialog, reset to 0 at the start of each save and passed
    ''' to the insert or modify call.
    ''' </summary>
    Dim usuarioTransferencia As Long
#End Region
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    ''' <summary>
    ''' Keeps only the characters of text found in ValidChars, matched case-insensitively; e.g.
    ''' "a1B2" with "0123456789" gives "12". When nothing matches, FilteredString is never assigned,
    ''' so the result is Nothing rather than an empty string.
    ''' </summary>
    Public Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String
        Dim FilteredString As String
        Dim CharPos As Integer
        For CharPos = 1 To Len(text)
            If InStr(ValidChars, Mid(text, CharPos, 1), CompareMethod.Text) Then
                FilteredString += Mid(text, CharPos, 1)
            End If
        Next CharPos
        FilterString = FilteredString
    End Function
    ''' <summary>
    ''' Does not add the line directly: it loads the command text into txtFocus and focuses it, so
    ''' the GotFocus handler performs the add.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' The second If below sees the text set here, so "linea" runs agregarDetalle and then
        ' agregarNuevoDetalle in the same pass, even if the repeated Focus call raises no new
        ' event.
        If txtFocus.Text = "linea" Then
            agregarDetalle()
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Draws six line controls as an outline around control a (late-bound), extending 25 pixels
    ''' above it with a notch at the top right; e.g. a at (100,50), 80x20 gives a left edge at x=98
    ''' from y=25 to 70, a top edge at y=25 from x=98 to 162, a bottom edge at y=69 and a right edge
    ''' at x=179 from y=48.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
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
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub
    ''' <summary>
    ''' Prepares the form for a new voucher: dates default to funFecha only when empty, the detail
    ''' table and grid style are rebuilt, and the "&amp;Grabar" caption puts Grabar into insert
    ''' mode.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If
        If TextBox12.Text = "" Then
            TextBox12.Text = funFecha()
        End If
        limpiarDetalle()
        TextBox2.Focus()
        MakeTable()
        MakeDataStyle()
        'Crea el dataset
        myDataSet = New DataSet("dettransferencia")
        dgDetalle.DataSource = myDataSet.tables("dettransferencia")
        MonedaPredeterminada()
        ' Primes txtFocus so the next time it gets focus a new detail line is started.
        txtFocus.Text = "agregarNuevoDetalle()"
        TextBox3.Text = ""
        TextBox4.Text = ""
        TxtMoneda12.Text = ""
        Label20.Text = ""
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
    End Sub
    Private Sub Modificar()
        If TextBox1.Text <> "" Then
            ' Val turns non-numeric text into 0, so CLng never fails here; a positive result means
            ' an accounting entry already references this transfer and editing is refused.
            If sentFuncion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim)) & " ") > 0 Then
                Mensaje("Esta transferencia no se puede modificar porque ya fue generado el asiento correspondiente")
            Else
                Dim objmensaje As New frmMensaje
                objmensaje.lblMensaje.Text = "Desea modificar el Comprobante"
                objmensaje.ShowDialog()
                If objmensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                    DeshabilitarBotones()
                    desactivar_campos()
                    ' This caption is what makes Grabar call ModificarCheckeo instead of
                    ' inserting.
                    cmdGrabar.Text = "&GrabarMod."
                End If
                objmensaje.Dispose()
            End If
        Else
            Mensaje("Seleccione una transferencia a modificar")
        End If
    End Sub
    Private Sub Grabar()
        ' A Tag of 0 means no branch, currency or voucher selection was made; checks run in this
        ' order and stop at the first failure, focusing the offending field.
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
        ' Compares branch texts, not codes, and case-insensitively.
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
        ' A voucher needs at least one detail row.
        If dettransferencia.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If
        Dim codigo As Long
        ' Each amount box is passed its own text through TextoText before the TxtMonedaBase values
        ' are read for the save.
        TxtMoneda1.TextoText(TxtMoneda1.Text)
        TxtMoneda2.TextoText(TxtMoneda2.Text)
        TxtMoneda3.TextoText(TxtMoneda3.Text)
        TxtMoneda4.TextoText(TxtMoneda4.Text)
        TxtMoneda6.TextoText(TxtMoneda6.Text)
        TxtMoneda12.TextoText(TxtMoneda12.Text)
        If cmdGrabar.Text = "&Grabar" Then
            Dim Tcomprobante As Long
            Tcomprobante = TextBox3.Tag
            ' Duplicate check only for new vouchers, matching the typed number within the company
            ' and voucher type from TextBox3.Tag.
            codigo = sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo.ToString & " AND CODCOMPROBANTE = " & Tcomprobante & " ", True)
            If codigo > 0 Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If

        usuarioTransferencia = 0
        Dim acceso As New AccesoAutorizado
        acceso.ShowDialog()
        ' Tag True means the access dialog was accepted; the user it identified must also hold the
        ' "Transferencia" menu option for the company, otherwise nothing is saved.
        If acceso.Tag = True Then
            ModuloCodigo = "Transferencia"
            If sentFuncion.Entrar_OpciondeMenu(acceso.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                acceso.Dispose()
                Exit Sub
            Else
                usuarioTransferencia = acceso.TextBox1.Tag
            End If
            If cmdGrabar.Text = "&Grabar" Then
                ' insertarCheckeo returns the new transfer code into TextBox1; 0 signals that
                ' nothing was stored.
                TextBox1.Text = senttransferencia.insertarCheckeo(1, TextBox6.Tag, usuarioTransferencia, EmpCodigo, TextBox2.Tag, TextBox7.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TextBox12.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, dettransferencia, IpMaquina, SucCodigo, TextBox8.Tag, TextBox11.Tag, TextBox39.Text, TextBox40.Text, TextBox41.Text, TextBox42.Text, CStr(Val(TextBox32.Tag)))
                If TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Else
                    ' "REM" vouchers, in any letter case, print through Reimprimir; all others
                    ' through ImprimirComprobante.
                    If TextBox3.Text.Trim = "REM" Then
                        Reimprimir()
                    Else
                        ImprimirComprobante()
                    End If
                    ' The stored number can differ from the one typed, so it is read back by the
                    ' new code and reported.
                    numero = sentFuncion.Descripcion_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox1.Text, EmpCodigo, True)
                    If numero <> TextBox4.Text Then
                        Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                    Else
                        Mensaje("Registro grabado correctamente")
                    End If
                End If
            End If
            ' The insert branch leaves the caption unchanged, so only one of the two branches runs
            ' per call.
            If cmdGrabar.Text = "&GrabarMod." Then
                If Not senttransferencia.ModificarCheckeo(TextBox1.Text, TextBox6.Tag, usuarioTransferencia, EmpCodigo, TextBox2.Tag, TextBox7.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, dettransferencia, TextBox11.Tag, TextBox39.Text, TextBox40.Text, TextBox41.Text, TextBox42.Text, CStr(Val(TextBox32.Tag))) Then
                    Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Else
                    Mensaje("Registro modificado correctamente")
                End If
                ' Clears the mode so another click does nothing until Nuevo or Modificar sets a
                ' caption again.
                cmdGrabar.Text = ""
            End If
            ' Runs after insert or modify whether it succeeded or not, but not when access is
            ' denied.
            HabilitarBotones()
            limpiar()
        Else
            MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        End If
        acceso.Dispose()
    End Sub
    ''' <summary>
    ''' Discards the detail rows and header values and re-enables buttons and fields without
    ''' touching the database.
    ''' </summary>
    Private Sub Cancelar()
        dettransferencia.Clear()
        limpiarDetalle()
        limpiar()
        HabilitarBotones()
        activar_campos()
        TextBox2.Focus()
    End Sub
    Private Sub Eliminar()
        If TextBox1.Text = "" Then
            Mensaje("Seleccione una transferencia a eliminar")
            Exit Sub
        End If
        ' Same accounting-entry guard as Modificar.
        If sentFuncion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim)) & " ") > 0 Then
            Mensaje("Este transferencia no se puede eliminar porque ya fue generado el asiento correspondiente")
        Else
            Dim objmensaje As New frmMensaje
            objmensaje.lblMensaje.Text = "Desea eliminar el Comprobante"
            objmensaje.ShowDialog()
            If objmensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                If senttransferencia.eliminar(TextBox1.Text, TextBox2.Tag, TextBox7.Tag, dettransferencia) Then
                    Mensaje("Registro eliminado correctamente")
                    ' Forces the next navigation call to reload dsRecorrer so the deleted voucher
                    ' no longer appears.
                    CargarDatos = True
                    limpiar()
                    limpiarDetalle()
                    cmdNuevo.Select()
                    MakeTable()
                    MakeDataStyle()
                    'Crea el dataset
                    myDataSet = New DataSet("dettransferencia")
                    dgDetalle.DataSource = myDataSet.tables("dettransferencia")
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            objmensaje.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' All four navigation methods follow one order: reload if flagged, move the position, rebind,
    ''' then load the detail only when a transfer code is bound.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then CargarDetalle()
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then CargarDetalle()
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then CargarDetalle()
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Moves to the last record by using the binding count.
        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then CargarDetalle()
    End Sub
    ''' <summary>
    ''' Reloads the browse data only when CargarDatos is set and then clears the flag, so repeated
    ''' navigation reuses the same data set until a delete or other code sets it again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dsRecorrer.Clear()
            dsRecorrer = senttransferencia.DsRecorrerCodigo(EmpCodigo, "")
            dgDetalle.DataSource = dsRecorrer
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
End Class
End Namespace
