' Maintains a company's chart of accounts (EmpCodigo) in a Windows form, with browsing, new, edit,
' delete, search and a file export. Navigation works on two datasets from sentPlanes: ds lists the
' account keys in order, and DsMover holds the single account whose key the ds position points at.
' Its fields are copied into the text boxes through short-lived bindings and then unbound, so
' edits never write back into the datasets. cmdGrabar's caption doubles as the mode flag:
' "&Grabar" saves a new account and "&Grabar Mod." updates the shown one. CargarDatos tells the
' next navigation to reload ds after any change. Window state and gradient colours are read from
' and written back to ElriVo.xml beside the executing assembly.
Imports System.Data
Imports System.Data.SqlClient
Imports Funcion

Namespace stock
Partial Public Class ConPlan

    Dim max As New Funcion.Funcion
    Dim fecha As New Funcion.Funcion
    Dim sentPlanes As New SentPlanesCuenta.PlanesCuenta
    Dim sentfuncion As New Funcion.Funcion
    Dim conectar As New Funcion.Funcion
    Dim cnn As New SqlConnection
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' True whenever ds may be stale. VerificarDatos reloads ds and clears the flag, and save,
    ''' cancel, delete and search all set it again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Ordered list of account keys (CODPLANCUENTA) that the four navigation buttons move through
    ''' by BindingContext position.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Detail row of the one account currently shown. It is replaced on every navigation or search
    ''' step.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Holds the key returned by Insertar, or the account number accepted in TxtConta1_Validated
    ''' before saving.
    ''' </summary>
    Dim temp_CuentaContable As Long = 0
    ''' <summary>
    ''' Colour names captured on ColorChanged and written to ElriVo.xml when the form closes.
    ''' Nothing else assigns them.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Snapshot of the last displayed account, used by copiarComentario. Slots 1 to 5 hold number,
    ''' sub-account, description, imputable flag and level, and slot 0 is never written.
    ''' </summary>
    Dim UltimoComentario(5) As String

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        ' Refresh repaints the whole form, so OnPaintBackground redraws the gradient with the new
        ' colour.
        Refresh()

        ' Color.Name gives the stored text that Configuraciones later feeds back through
        ' Color.FromName.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim b As Brush

        Try

            ' ForwardDiagonal runs the blend from TopLeftColor in the upper-left corner to
            ' BottomRightColor in the lower-right corner. A zero-width or zero-height client area,
            ' as when minimised, makes this constructor throw, which the empty Catch absorbs so
            ' that nothing is painted.
            b = New Drawing2D.LinearGradientBrush(ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(b, ClientRectangle)

        Catch ex As System.Exception

        Finally

            ' b stays Nothing if the constructor threw, so only a created brush is disposed.
            If Not (b Is Nothing) Then

                b.Dispose()

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Only configures WinPopup1: title, text, fade speed, and automatic show and hide. Every
    ''' user-facing message in this form goes through here.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)

        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo Contabilidad"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True

    End Sub

    Sub Limpiar()

        TextBox1.Text = ""
        ' TxtConta1 is cleared through its Reset flag plus a reassignment of its own Mask.
        ' TxtConta1_Validated repeats the same pair after rejecting a duplicate code. TextBox4
        ' (the hidden key) and the Si/No radios are left untouched.
        TxtConta1.Reset = True
        TxtConta1.Mask = TxtConta1.Mask
        TextBox2.Text = ""
        TextBox3.Text = ""

    End Sub

    Sub Texto()

        Label1.Text = "Código de la Cuenta"
        Label1.TextAlign = ContentAlignment.MiddleRight
        Label2.Text = "Sub-Cuenta"
        Label2.TextAlign = ContentAlignment.MiddleRight
        Label3.Text = "Descripción"
        Label3.TextAlign = ContentAlignment.MiddleRight
        Label4.Text = "Imputable"
        Label4.TextAlign = ContentAlignment.MiddleRight
        Label5.Text = "Nivel"
        Label5.TextAlign = ContentAlignment.MiddleRight

        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

    End Sub

    ''' <summary>
    ''' Browsing state: every action except save and cancel is available. Other handlers read
    ''' cmdGrabar.Enabled = False as "not editing".
    ''' </summary>
    Sub HabilitarBotones()

        'Botones
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

    End Sub

    ''' <summary>
    ''' Editing state, the exact inverse of HabilitarBotones. Only save and cancel remain usable
    ''' until Grabar or Cancelar restores browsing.
    ''' </summary>
    Sub DeshabilitarBotones()

        'Botones
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Sub Nuevo()
        Try

            ' Bindings are dropped first so that clearing the boxes does not write into the
            ' current rows of ds or DsMover.
            TxtConta1.DataBindings.Clear()
            TextBox1.DataBindings.Clear()
            TextBox2.DataBindings.Clear()
            TextBox3.DataBindings.Clear()
            TextBox4.DataBindings.Clear()

            Limpiar()

            ' The sub-account defaults to 0. Grabar would also turn an empty value into 0.
            TextBox1.Text = "0"

            TxtConta1.Focus()

            DeshabilitarBotones()

        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Enters update mode for whatever account is displayed. The record key stays in TextBox4,
    ''' where Grabar reads it.
    ''' </summary>
    Sub Modificar()

        Try

            TxtConta1.Focus()

            DeshabilitarBotones()

            ' This caption is the mode flag that Grabar, Cancelar, TxtConta1_Validated and
            ' copiarComentario all test.
            cmdGrabar.Text = "&Grabar Mod."

            TextBox1.Focus()
            ' The account number is locked so an update cannot change it; Grabar and Cancelar
            ' re-enable it.
            TxtConta1.Enabled = False

        Catch ex As Exception
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Validates the form and then either inserts or updates, chosen by the cmdGrabar caption. Both
    ''' paths return to browsing and set CargarDatos so the next navigation sees the change.
    ''' </summary>
    Sub Grabar()
        Try

            ' A description shorter than six characters makes Substring throw. The Catch swallows
            ' that, so, for example, "Caja" (4 characters) skips this check and carries on.
            If TextBox2.Text.Substring(0, 6) = "#LINEA" Then
                Mensaje("#LINEA es una palabra reservada del sistema")
                Exit Sub
            End If

        Catch ex As Exception

        End Try

        If TxtConta1.Cuenta = 0 Then
            Mensaje("Tiene que asignar un codigo a la cuenta contable")
            Me.TxtConta1.Focus()
            Exit Sub
        End If

        If TextBox2.Text.TrimStart = "" Then
            Mensaje("Tiene que asignar una descripcion a su cuenta contable")
            TextBox2.Focus()
            Exit Sub
        End If

        ' Val turns empty or non-numeric text into 0, so for example "" or "x" is stored as "0".
        If Val(TextBox1.Text) = 0 Then
            TextBox1.Text = 0
        End If

        Dim max As New Funcion.Cadenas

        Dim valorImputable As Integer
        ' The Si radio decides the imputable flag sent to the database: 1 if checked, otherwise 0.
        If Si.Checked = True Then
            valorImputable = 1
        Else
            valorImputable = 0
        End If

        ' The insert path leaves the caption unchanged, so the update check below does not also
        ' run after an insert.
        If cmdGrabar.Text = "&Grabar" Then
            ' Insertar's return value is treated as the new record key, with 0 meaning the insert
            ' failed.
            temp_CuentaContable = sentPlanes.Insertar(SucCodigo, _
                                                  UsuCodigo, _
                                                  TxtConta1.Cuenta, _
                                                  EmpCodigo, _
                                                  Me.TextBox2.Text.Trim, _
                                                  0, _
                                                  valorImputable, _
                                                  TxtConta1.NivelCuenta, _
                                                  Me.TextBox1.Text.Trim, _
                                                  "#LINEA")

            ' The key is kept in the hidden box so that a following Modificar or Eliminar targets
            ' the new record.
            TextBox4.Text = temp_CuentaContable

            If temp_CuentaContable <> 0 Then
                Mensaje("Registro grabado correctamente")
            Else
                Mensaje("No se ha grabado la cuenta correctamente, por favor comuníquese con su proveedor")
            End If


            HabilitarBotones()

            CargarDatos = True

        End If


        ' Update path: CLng(TextBox4.Text) is the key left there by navigation, search or a
        ' previous insert.
        If cmdGrabar.Text = "&Grabar Mod." Then

            If sentPlanes.Modificar(CLng(Me.TextBox4.Text), _
                                    SucCodigo, _
                                    UsuCodigo, _
                                    TxtConta1.Cuenta, _
                                    EmpCodigo, _
                                    Me.TextBox2.Text.Trim, _
                                    0, _
                                    valorImputable, _
                                    TxtConta1.NivelCuenta, _
                                    TextBox1.Text, _
                                    "#LINEA") = True Then
                Mensaje("Registro modificado correctamente")

            Else
                Mensaje("Registro no se ha modificado")
            End If

            HabilitarBotones()
            ' Restoring the caption ends update mode.
            cmdGrabar.Text = "&Grabar"

            CargarDatos = True

        End If

        TxtConta1.Enabled = True

        Me.cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' Leaves new or update mode without saving. It resets the caption, clears the fields and marks
    ''' ds for reload, so the next navigation shows stored data again.
    ''' </summary>
    Sub Cancelar()

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        End If

        HabilitarBotones()
        Limpiar()
        CargarDatos = True
        TxtConta1.Enabled = True

        Me.cmdNuevo.Focus()

    End Sub

    Sub Eliminar()

        ' Nothing is asked when no account number is shown.
        If TxtConta1.Cuenta = 0 Then Exit Sub

        Dim frm As New frmMensaje

        frm.lblMensaje.Text = "Desea eliminar la cuenta contable " & TxtConta1.Cuenta & ""

        frm.ShowDialog()

        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' Deletion goes by the hidden key in TextBox4, not by the visible account number. A
            ' False result is reported as refused because related data exists.
            If sentPlanes.Eliminar(TextBox4.Text.Trim) = True Then

                CargarDatos = True
                Limpiar()

                Mensaje("Registro eliminado correctamente")

            Else
                Mensaje("El registro no se ha eliminado para proteger datos relacionados")
            End If
        End If

        frm.Dispose()

    End Sub

    Sub Buscar()
        ' Opens the shared search dialog over PLANCUENTAS for the current company. It shows
        ' description, number, level and a Si/No asentable column, and leaves the picked key and
        ' number in MdBuscador.
        MdBuscador.Buscar_Tabla_Ultimo( _
           "PLANCUENTAS", _
           "DESPLANCUENTA", _
             "CODPLANCUENTA", _
           "RTRIM(NUMPLANCUENTA)", _
            "Buscar Cuenta", _
            "CODEMPRESA =", "", "", _
            "RTRIM(NIVELCUENTA)", "Nivel", _
            "CASE WHEN ASENTABLE = 1 THEN 'Si' ELSE 'No' END", "Asentable", _
            "", "", "", "" _
            )

        ' A key of 0 means nothing was chosen, so the form keeps its current contents.
        If MdBuscador.Campo_clave_tablas <> 0 Then

            TextBox4.Text = MdBuscador.Campo_clave_tablas
            Me.TxtConta1.SetText(MdBuscador.Campo_numero_tablas)
            AsignarDataBindsBuscar(Val(MdBuscador.Campo_clave_tablas))

        End If

    End Sub

    ''' <summary>
    ''' Each navigation step first reloads ds if CargarDatos is set, then moves the position and
    ''' shows the row there. The CurrencyManager clamps positions, so Siguiente on the last row or
    ''' Anterior on the first stays put.
    ''' </summary>
    Sub Siguiente()

        VerificarDatos()

        ' After a reload, ds is a new object, so BindingContext hands out a fresh manager at
        ' position 0. Siguiente right after saving therefore lands on the second row, not on the
        ' row after the one previously shown.
        BindingContext(ds, "Table").Position += 1

        AsignarDataBinds(ds)

    End Sub

    Sub Anterior()

        VerificarDatos()

        BindingContext(ds, "Table").Position -= 1

        AsignarDataBinds(ds)

    End Sub

    Sub Ultimo()

        VerificarDatos()

        ' Count - 1 is the last row. With an empty list this is -1, which the manager clamps.
        BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1

        AsignarDataBinds(ds)

    End Sub

    Sub Primero()

        VerificarDatos()

        BindingContext(ds, "Table").Position = 0

        AsignarDataBinds(ds)

    End Sub

    ''' <summary>
    ''' Lazy reload of the key list for the current company. It also displays the first row, which
    ''' is how the form shows a record on load.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then

            ds.Clear()
            ' ds is replaced rather than refilled, so the BindingContext position starts over at
            ' 0.
            ds = sentPlanes.DsRecorrerCodigo(EmpCodigo)

            AsignarDataBinds(ds)

            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the account at ds's current position. TextBox4 is bound to ds to obtain the key, the
    ''' detail is loaded for that key, and the other boxes are bound to DsMover just long enough to
    ''' copy its values.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)

        TxtConta1.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        txtSiNo.DataBindings.Clear()
        TextBox4.DataBindings.Clear()

        ' This binding is the only one kept after the method ends, so TextBox4 keeps following
        ' ds's position.
        TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.CODPLANCUENTA"))

        DsMover.Dispose()
        DsMover.Clear()

        ' Val of the freshly bound key selects the detail row. An empty list gives Val("") = 0.
        DsMover = sentPlanes.DsRecorrerDescripcion(Val(TextBox4.Text), EmpCodigo)

        TxtConta1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPLANCUENTA"))

        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.SUBCUENTA"))

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPLANCUENTA"))

        ' txtSiNo is hidden. Its TextChanged handler turns ASENTABLE into the Si/No radio
        ' selection.
        txtSiNo.DataBindings.Add(New Binding("Text", DsMover, "Table.ASENTABLE"))

        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.NIVELCUENTA"))

        Dim str As String = TxtConta1.Text

        ' The bound number is passed back through TxtConta1's own SetText, the same call Buscar
        ' uses to show a number.
        Me.TxtConta1.SetText(str)

        ' Database values may carry padding, so each copied value is trimmed while still bound.
        Me.TextBox1.Text = Me.TextBox1.Text.Trim
        Me.TextBox2.Text = Me.TextBox2.Text.Trim
        Me.txtSiNo.Text = Me.txtSiNo.Text.Trim
        Me.TextBox3.Text = Me.TextBox3.Text.Trim

        ' The snapshot is taken before unbinding, while the fields hold exactly the displayed
        ' account.
        GuardarUnRatito()

        ' Unbinding leaves the values as plain text, so later typing in new or update mode cannot
        ' alter DsMover.
        TxtConta1.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        txtSiNo.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Copies the displayed account into UltimoComentario. Slot 4 is taken from the Si radio, which
    ''' txtSiNo has already set, and any error simply leaves the snapshot partly updated.
    ''' </summary>
    Private Sub GuardarUnRatito()
        Try
            UltimoComentario(1) = TxtConta1.Cuenta
            UltimoComentario(2) = TextBox1.Text
            UltimoComentario(3) = TextBox2.Text
            If Si.Checked = True Then
                UltimoComentario(4) = 1
            Else
                UltimoComentario(4) = 0
            End If
            UltimoComentario(5) = TextBox3.Text

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same display steps as AsignarDataBinds, but for a key chosen in the search dialog. The
    ''' account number is not bound here because Buscar has already set it through SetText.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        TxtConta1.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        txtSiNo.DataBindings.Clear()
        TextBox3.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()

        DsMover = sentPlanes.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.SUBCUENTA"))

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPLANCUENTA"))

        txtSiNo.DataBindings.Add(New Binding("Text", DsMover, "Table.ASENTABLE"))

        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.NIVELCUENTA"))

        TxtConta1.Text = TxtConta1.Text.Trim
        TextBox1.Text = Me.TextBox1.Text.Trim
        TextBox2.Text = Me.TextBox2.Text.Trim
        Me.txtSiNo.Text = Me.txtSiNo.Text.Trim
        TextBox3.Text = Me.TextBox3.Text.Trim
        ' ds's position does not follow a searched record, so a reload is forced to keep the next
        ' navigation step consistent with the database.
        CargarDatos = True

        GuardarUnRatito()

        TxtConta1.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        txtSiNo.DataBindings.Clear()
        TextBox3.DataBindings.Clear()

    End Sub

    Private Sub txtSiNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSiNo.TextChanged
        ' Only 0 (including empty text) and 1 change the radios. Any other value leaves the
        ' previous choice.
        If Val(txtSiNo.Text) = 0 Then
            No.Checked = True
        End If
        If Val(txtSiNo.Text) = 1 Then
            Si.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by both radios: Enter moves on to the level box.
    ''' </summary>
    Private Sub Si_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles No.KeyPress, Si.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            TextBox3.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim LosControles As System.Windows.Forms.Control
        Dim a As New Funcion.Funcion
        ' Font sizes come from TAMANO1 to TAMANO4 plus a quarter point each. For example, "8"
        ' gives 8.25 pt.
        Dim tam1 As Single = CDbl(TAMANO1) + 0.25
        Dim tam2 As Single = CDbl(TAMANO2) + 0.25
        Dim tam3 As Single = CDbl(TAMANO3) + 0.25
        Dim tam4 As Single = CDbl(TAMANO4) + 0.25

        ' Only direct children of elControl are visited. Controls nested inside a GroupBox or
        ' panel keep their own font and colour and get no Escape handler.
        For Each LosControles In elControl.Controls
            ' Every direct child gets Salir, so Escape closes the form from any of them.
            AddHandler LosControles.KeyPress, AddressOf Me.Salir

            ' Types are matched by their exact class name, so a subclass with a different name
            ' gets none of these styles.
            If LosControles.GetType().Name = "TextBox" Or _
            LosControles.GetType().Name = "RadioButton" Or _
            LosControles.GetType().Name = "TxtConta" Or _
            LosControles.GetType().Name = "ComboBox" Then

                LosControles.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ' Colour components come from the CONCOLOR settings through Funcion's
                ' ColorRed/ColorGreen/ColorBlue. CByte throws if a component lies outside 0 to
                ' 255.
                LosControles.ForeColor = Color.FromArgb(CByte(a.ColorRed(CONCOLOR1)) _
                , CByte(a.ColorGreen(CONCOLOR1)), CByte(a.ColorBlue(CONCOLOR1)))
            End If
            If LosControles.GetType().Name = "Label" Or _
            LosControles.GetType().Name = "GroupBox" Then

                LosControles.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, 0)
                LosControles.ForeColor = Color.FromArgb(CByte(a.ColorRed(CONCOLOR2)) _
                , CByte(a.ColorGreen(CONCOLOR2)), CByte(a.ColorBlue(CONCOLOR2)))
            End If
            If LosControles.GetType().Name = "CheckBox" Then


                LosControles.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                LosControles.ForeColor = Color.FromArgb(CByte(a.ColorRed(CONCOLOR4)) _
                , CByte(a.ColorGreen(CONCOLOR4)), CByte(a.ColorBlue(CONCOLOR4)))
            End If
            If LosControles.GetType().Name = "Button" Then

                LosControles.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                LosControles.ForeColor = Color.FromArgb(CByte(a.ColorRed(CONCOLOR3)) _
                , CByte(a.ColorGreen(CONCOLOR3)), CByte(a.ColorBlue(CONCOLOR3)))

            End If
        Next


    End Sub


    ''' <summary>
    ''' 27 is the Escape character.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyascii As Short = CType(Asc(e.KeyChar), Short)

        If keyascii = 27 Then
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Order matters here: styling and captions come first, then the button state, then
    ''' VerificarDatos loads and shows the first account, and finally the saved window state and
    ''' colours are applied.
    ''' </summary>
    Private Sub ConPlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RichTextBox1.Visible = False
        AsignarEventos(Me)
        TextBox4.Visible = False
        txtSiNo.Visible = False
        Texto()
        Limpiar()
        HabilitarBotones()
        VerificarDatos()
        Configuraciones()
    End Sub

    Private Sub ConPlan_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ath3 As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim name3 As String = ath3.Location
        Dim name4 As String = name3
        name4 = System.IO.Path.GetDirectoryName(name3)
        ' Settings live in ElriVo.xml in the directory of the executing assembly. The form fails
        ' to close if the file or its configuration/Usuario node is missing.
        Dim fsi3 As New System.IO.FileInfo(name4 & "\ElriVo.xml")

        Dim xmldoc3 As New System.Xml.XmlDocument

        xmldoc3.Load(fsi3.FullName)
        Dim node3 As System.Xml.XmlNode

        ' Only <add> children of configuration/Usuario are examined. An add node without a key
        ' attribute makes GetNamedItem return Nothing and the comparison throw.
        For Each node3 In xmldoc3("configuration")("Usuario")
            If node3.Name = "add" Then
                If node3.Attributes.GetNamedItem("key").Value = "ConPlan" Then

                    ' A minimised or normal window is both stored as "0"; only Maximized is stored
                    ' as "1".
                    If Me.WindowState = FormWindowState.Maximized Then
                        node3.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node3.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node3.Attributes.GetNamedItem("key").Value = "ConPlanColor1" Then
                    node3.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node3.Attributes.GetNamedItem("key").Value = "ConPlanColor2" Then
                    node3.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' The whole document is rewritten in place, keeping every setting the loop did not touch.
        xmldoc3.Save(fsi3.FullName)


    End Sub
#Region " Configuraciones Opcion "
    ''' <summary>
    ''' Reads the same ElriVo.xml nodes that ConPlan_Closing writes and applies them. It fails in
    ''' the same way if the file or node is absent.
    ''' </summary>
    Public Sub Configuraciones()
        Dim ath3 As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim name3 As String = ath3.Location
        Dim name4 As String = name3
        name4 = System.IO.Path.GetDirectoryName(name3)
        Dim fsi3 As New System.IO.FileInfo(name4 & "\ElriVo.xml")

        Dim xmldoc3 As New System.Xml.XmlDocument

        xmldoc3.Load(fsi3.FullName)
        Dim node3 As System.Xml.XmlNode

        For Each node3 In xmldoc3("configuration")("Usuario")
            If node3.Name = "add" Then
                If node3.Attributes.GetNamedItem("key").Value = "ConPlan" Then
                    ' Any value other than "1" gives a normal window.
                    If node3.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node3.Attributes.GetNamedItem("key").Value = "ConPlanColor1" Then
                    ' Color.FromName with a name it does not recognise returns a colour with all
                    ' ARGB components zero.
                    Me.TopLeftColor.Color = Color.FromName(node3.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node3.Attributes.GetNamedItem("key").Value = "ConPlanColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(node3.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
#End Region
#Region "KeyPress"

    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim keyascii As Short = CType(Asc(e.KeyChar), Short)
        ' Enter moves to the sub-account and fills the level box with the level that TxtConta1
        ' computes from the number typed.
        If keyascii = 13 Then
            TextBox1.Focus()
            TextBox3.Text = TxtConta1.NivelCuenta
        End If
        If keyascii = 0 Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Int16 = CType(Asc(e.KeyChar), Int16)
        Dim valido As Object
        ' Only digits, backspace (8) and Enter (13) are allowed. Any other key is zeroed below and
        ' marked handled, so a typed "a" never reaches the box.
        valido = "0123456789" & Chr(8) & Chr(13)

        If InStr(valido, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then

                TextBox2.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CType(Asc(e.KeyChar), Short)
        If keyascii = 13 Then
            ' Accounts above level 3 jump to Si and the rest to No. For example, level "4" focuses
            ' Si and level "3" focuses No.
            If Val(TextBox3.Text) > 3 Then
                Me.Si.Focus()
            Else
                Me.No.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CType(Asc(e.KeyChar), Short)
        If keyascii = 13 Then
            cmdGrabar.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated

        ' The duplicate check runs only in new-account mode, meaning the caption is "&Grabar" and
        ' save is enabled. In update mode TxtConta1 is disabled and in browsing mode save is
        ' disabled.
        If Me.TxtConta1.Cuenta <> "0" And cmdGrabar.Text = "&Grabar" And cmdGrabar.Enabled = True Then
            ' Validar_Tabla is given the key column, table, number column, typed number and
            ' company. A non-zero result is taken to mean the number already exists for this
            ' company.
            Dim valor As Long = sentfuncion.Validar_Tabla( _
           "CODPLANCUENTA", _
           "PLANCUENTAS", _
           "NUMPLANCUENTA", _
           Me.TxtConta1.Cuenta, _
           EmpCodigo)

            If Not valor = 0 Then
                Mensaje("La cuenta contable ya existe, ingrese otra")
                ' The number is zeroed and the box reset, so Grabar would refuse to save until a
                ' new code is entered.
                TxtConta1.Cuenta = "0"
                TxtConta1.Reset = True
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()

            Else
                temp_CuentaContable = TxtConta1.Cuenta

            End If

        End If

    End Sub

    Private Sub TextBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.GotFocus
        ' While editing, entering the level box recomputes the level from the account number,
        ' overwriting any manual value.
        If cmdGrabar.Enabled = True Then
            TextBox3.Text = TxtConta1.NivelCuenta
        End If
    End Sub
#End Region

    Private Sub ConPlan_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Repaints the gradient so it stretches to the new client area.
        Refresh()
    End Sub

#Region "KeyDown"

    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        ' 40 and 38 are the Down and Up arrow key codes. The arrows cycle through number,
        ' sub-account, description, Si/No, level and back to the number.
        If e.KeyCode = 40 Then
            TextBox1.Focus()
        End If
        If e.KeyCode = 38 Then
            TextBox3.Focus()
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = 40 Then

            TextBox2.Focus()
        End If

        If e.KeyCode = 38 Then

            TxtConta1.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = 40 Then
            If Val(TextBox3.Text) > 3 Then
                Me.Si.Focus()
            Else
                Me.No.Focus()
            End If
        End If
        If e.KeyCode = 38 Then

            TextBox1.Focus()
        End If
    End Sub

    Private Sub No_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles No.KeyDown

        If e.KeyCode = 40 Then
            TextBox3.Focus()
        End If
        If e.KeyCode = 38 Then
            TextBox2.Focus()
        End If

    End Sub

    Private Sub Si_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Si.KeyDown


        If e.KeyCode = 40 Then

            TextBox3.Focus()
        End If

        If e.KeyCode = 38 Then

            TextBox2.Focus()
        End If

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = 40 Then

            ' Down from the level box goes to save while editing, otherwise to Nuevo.
            If cmdGrabar.Enabled = True Then

                cmdGrabar.Focus()
            Else

                cmdNuevo.Focus()
            End If

        End If

        If e.KeyCode = 38 Then
            If Val(TextBox3.Text) > 3 Then
                Me.Si.Focus()
            Else
                Me.No.Focus()
            End If
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Exports the whole chart. CreateMyFile first fills the hidden RichTextBox1, then the user
    ''' picks a .gr file.
    ''' </summary>
    Sub SaveMyFile()
        Dim caracter As Char

        CreateMyFile()

        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.Title = "ElriVo guardar el plan de cuentas a archivo GR"
        SaveFileDialog1.Filter = _
        "Archivos de PrivaLor (*.gr)|*.gr"

        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        If SaveFileDialog1.FileName <> "" Then

            Dim cla As String = "93"
            Dim IndexDeChra, clave, longitud_cadena As Long
            If cla = "" Then Exit Sub
            ' The key text is parsed as a Short, and every character code below is XORed with it.
            ' For example, 'A' (65) Xor 93 gives 28.
            clave = CType(cla, Short)
            longitud_cadena = RichTextBox1.Text.Length


            ' File number 1 is hard-coded, so this relies on no other file being open under that
            ' number.
            FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output)

            For IndexDeChra = 0 To longitud_cadena - 1

                caracter = CType(RichTextBox1.Text.Substring(IndexDeChra, 1), Char)
                ' Each transformed code is written as a number with Print, not PrintLine, so the
                ' code adds no line break of its own after each value.
                Print(1, Asc(caracter) Xor clave)


            Next

            FileClose(1)

        End If

    End Sub

    Sub CreateMyFile()

        Dim strComentario As String
        Dim DR_PROFESIONAL As SqlDataReader

        DR_PROFESIONAL = sentPlanes.Completo(EmpCodigo)


        ' strComentario starts as Nothing, which VB concatenation treats as an empty string.
        strComentario = strComentario & "#@PLANDECUENTAS#@" & vbNewLine

        Do While DR_PROFESIONAL.Read

            strComentario = strComentario _
            & DR_PROFESIONAL("NUMPLANCUENTA") _
            & "@k@" & DR_PROFESIONAL("DESPLANCUENTA") _
            & "@k@" & DR_PROFESIONAL("TIPOCUENTA") _
            & "@k@" & DR_PROFESIONAL("ASENTABLE") _
            & "@k@" & DR_PROFESIONAL("NIVELCUENTA") _
            & "@k@" & vbNewLine

        Loop

        RichTextBox1.Text = strComentario
        ' The reader is closed only after every row has been read.
        DR_PROFESIONAL.Close()
    End Sub

    Private Sub CmdGrabar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGrabar2.Click

        SaveMyFile()

    End Sub

    ''' <summary>
    ''' Hovering swaps Copiar1 for Copiar2, and leaving Copiar2 swaps them back, giving a rollover
    ''' image whose click copies the last account.
    ''' </summary>
    Private Sub Copiar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Copiar1.MouseMove
        Copiar1.Visible = False
        Copiar2.Visible = True
    End Sub

    Private Sub Copiar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Copiar2.MouseLeave
        Copiar1.Visible = True
        Copiar2.Visible = False
    End Sub

    Private Sub Copiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copiar2.Click
        copiarComentario()

    End Sub
    ''' <summary>
    ''' Refills the form with the last displayed account from UltimoComentario so it can serve as a
    ''' template for a new one. It does nothing in update mode, and before any account has been
    ''' shown slot 1 is still Nothing, which compares equal to "" and produces the message.
    ''' </summary>
    Private Sub copiarComentario()
        Try
            If cmdGrabar.Text <> "&Grabar Mod." Then
                If UltimoComentario(1) <> "" Then
                    Me.TxtConta1.SetText(UltimoComentario(1))
                    Me.TextBox1.Text = UltimoComentario(2)
                    Me.TextBox2.Text = UltimoComentario(3)
                    Dim imputable As String = UltimoComentario(4)
                    ' The stored "1" or "0" is compared with the number 1, so "1" selects Si and
                    ' anything else selects No.
                    If imputable = 1 Then
                        Me.Si.Checked = True
                    Else
                        Me.No.Checked = True
                    End If

                    Me.TextBox3.Text = UltimoComentario(5)
                    Me.TxtConta1.Focus()
                Else
                    Mensaje("No existe ultima Descripción")
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
End Namespace
