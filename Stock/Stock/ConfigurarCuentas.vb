' Lets the user build a list of chart-of-accounts entries, shown checked in CheckedListBox1, and
' save the checked ones through the Ajustes object. On load, Limpiar fills the list with the
' accounts the query returns under the NOPROCESAR = 1 filter. Configuraciones then reads window
' state and gradient colours from OndaNet.xml, and AsignarEventos styles the controls. The two
' TxtConta boxes check account numbers against PLANCUENTAS, and cmdActualizar turns them into a
' NUMPLANCUENTA range filter in the shared condiciones field, appending the matching accounts to
' the list. Grabar turns the checked descriptions back into codes in dtCuenta, calls
' ActualizarCuentas, and resets the form on success.
Imports System.io
Imports System.math
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Xml

Namespace Stock
Partial Public Class ConfigurarCuentas

#Region "VARIABLES"

    ''' <summary>
    ''' Supplies CuentaContable, which returns CODIGO/DESCRIPCION rows for a filter, and
    ''' ActualizarCuentas, which receives the table built by Grabar.
    ''' </summary>
    Dim ProcesarDatos As New SentAjustes.Ajustes
    Dim sentFuncion As New Funcion.Funcion
    Dim objIva As New SentIva.IVA


    ''' <summary>
    ''' Hold the names of the current gradient colours, refreshed in ColorChanged.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Private temp_cuentaContable As String
    Private codigo_Contable As String
    ''' <summary>
    ''' SQL fragment handed to CuentaContable. Limpiar sets it to the NOPROCESAR filter and
    ''' cmdActualizar replaces it with a range filter.
    ''' </summary>
    Private condiciones As String

    Private dt As New DataTable

    Private codMonedaPrincipal As Long
    Private CodModulo As Long

    ''' <summary>
    ''' Replaced by each CuentaContable result and then reused by Grabar as the rows to save. Grabar
    ''' therefore relies on the CODIGO and DESCRIPCION columns left by the latest query.
    ''' </summary>
    Private dtCuenta As New DataTable("dtCuenta")

#End Region

    ''' <summary>
    ''' Refresh forces a repaint, so OnPaintBackground redraws the gradient with the newly picked
    ''' colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from the top-left colour to the bottom-right colour instead of
    ''' the default background. LinearGradientBrush throws on an empty rectangle, as when the form
    ''' is minimized, and the inner Catch swallows that so painting never fails. Finally disposes
    ''' the brush on both paths.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradBrush As Drawing.Brush = Nothing
        Try
            Try
                gradBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(gradBrush, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If gradBrush IsNot Nothing Then
                gradBrush.Dispose()
            End If
        End Try
    End Sub

#Region "CONFIGURACIONES"

    ''' <summary>
    ''' Reads OndaNet.xml from the folder of the running assembly and scans the add elements under
    ''' configuration/Usuario. A key equal to this form's Name sets the window state: value "1"
    ''' maximizes, anything else restores normal. Keys MadreColor1 and MadreColor2 set the gradient
    ''' colours by colour name. Both the configuration and Usuario elements must exist, otherwise
    ''' the loop has nothing to enumerate and throws.
    ''' </summary>
    Public Sub Configuraciones()
        '----------------------------------CONFIGURACION INICIAL DEL FORMULARIO SOBRE LO GUARDADO EN ONDANET.XML
        Dim temp As Assembly = Assembly.GetExecutingAssembly()
        Dim Ruta_App As String = temp.Location
        Dim mPath As String = Ruta_App
        mPath = System.IO.Path.GetDirectoryName(Ruta_App)
        Dim xFile As New IO.FileInfo(mPath & "\OndaNet.xml")
        Dim xDoc As XmlDocument = New XmlDocument()
        xDoc.Load(xFile.FullName)
        Dim nodo As XmlNode
        For Each nodo In xDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    Me.TopLeftColor.Color = (System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString))
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    Me.BottomRightColor.Color = (System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString))
                End If
            End If
        Next


    End Sub


    ''' <summary>
    ''' Shows an auto-hiding popup with the text. The string "0" is treated as no message and shows
    ''' nothing.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "OndaNet"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, without recursing, and attaches Salir to every
    ''' child's KeyPress. Controls are styled by exact type name, so a subclass with another name is
    ''' left untouched. Font sizes are the Principal TAMANO values plus 0.25 points, and colours are
    ''' split into RGB from the Principal CONCOLOR settings. A TxtConta gets both the text style and
    ''' the account mask from Principal.FORMATOCUENTA.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim unaFuncion As New Funcion.Funcion
        Dim fuente1 As Single = CType(Principal.TAMANO1 + 0.25, Single)
        Dim fuente2 As Single = CType(Principal.TAMANO2 + 0.25, Single)
        Dim fuente3 As Single = CType(Principal.TAMANO3 + 0.25, Single)
        Dim fuente4 As Single = CType(Principal.TAMANO4 + 0.25, Single)

        Dim unControl As System.Windows.Forms.Control
        For Each unControl In elControl.Controls
            AddHandler unControl.KeyPress, AddressOf Salir
            If unControl.GetType.Name = "TextBox" Or unControl.GetType.Name = "RadioButton" Or unControl.GetType.Name = "TxtConta" Or unControl.GetType.Name = "ComboBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(CType(unaFuncion.ColorRed(Principal.CONCOLOR1), Byte), CType(unaFuncion.ColorGreen(Principal.CONCOLOR1), Byte), CType(unaFuncion.ColorBlue(Principal.CONCOLOR1), Byte))
            End If
            If unControl.GetType.Name = "Label" Or unControl.GetType.Name = "GroupBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", fuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(CType(unaFuncion.ColorRed(Principal.CONCOLOR2), Byte), CType(unaFuncion.ColorGreen(Principal.CONCOLOR2), Byte), CType(unaFuncion.ColorBlue(Principal.CONCOLOR2), Byte))
            End If
            If unControl.GetType.Name = "CheckBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(CType(unaFuncion.ColorRed(Principal.CONCOLOR4), Byte), CType(unaFuncion.ColorGreen(Principal.CONCOLOR4), Byte), CType(unaFuncion.ColorBlue(Principal.CONCOLOR4), Byte))
            End If
            If unControl.GetType.Name = "Button" Then
                unControl.Font = New Font("Microsoft Sans Serif", fuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(CType(unaFuncion.ColorRed(Principal.CONCOLOR3), Byte), CType(unaFuncion.ColorGreen(Principal.CONCOLOR3), Byte), CType(unaFuncion.ColorBlue(Principal.CONCOLOR3), Byte))
            End If
            If unControl.GetType.Name = "TxtConta" Then
                DirectCast(unControl, TxtConta.TxtConta).Mask = Principal.FORMATOCUENTA
                unControl.Refresh()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Escape (character 27) in any child control closes the form. This runs alongside the
    ''' control's own KeyPress handlers.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Int16 = Asc(e.KeyChar)
        If tecla = 27 Then
            Me.Close()
        End If
    End Sub

#End Region

#Region "INICIALIZACIONES"

    Private Sub Texto()
        Label5.Text = "OBS: Cuentas Contables que NO son parte del proceso de Verificar Negativos*" & vbCrLf
        Label5.Text = Label5.Text & " 1. Ingrese en el desde y hasta el rango de Cuentas Contables " & vbCrLf
        Label5.Text = Label5.Text & " 2. Precione Actualizar para agregarlo a la Lista " & vbCrLf
        Label5.Text = Label5.Text & " 3. Precione Guardar para salvar los cambios. " & vbCrLf


        Label2.Text = "Desde Cuenta*"
        Label4.Text = "Hasta Cuenta*"
        Label1.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label1.ForeColor = Color.SteelBlue
    End Sub

    ''' <summary>
    ''' Clears the list, labels and inputs, then restores the NOPROCESAR = 1 filter before
    ''' CargarSucursal. After every reset, including the one after a successful save, the list
    ''' therefore shows what that filter returns.
    ''' </summary>
    Public Sub Limpiar()
        CheckedListBox1.Items.Clear()

        Label18.Text = ""
        Label30.Text = ""

        TxtConta1.Reset = True
        TxtConta2.Reset = True

        Label1.Text = ""


        condiciones = " AND PL.NOPROCESAR = 1 "
        CargarSucursal()


    End Sub

#End Region

#Region "LOAD"

    ''' <summary>
    ''' Limpiar runs before Configuraciones, so the database query happens before the XML settings
    ''' are applied. AsignarEventos comes last and styles controls whose text Texto has already set.
    ''' </summary>
    Private Sub frmIntegracionContable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Texto()
        Limpiar()
        Configuraciones()
        AsignarEventos(Me)

    End Sub

#End Region

    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    ''' <summary>
    ''' For each checked item, looks up CODPLANCUENTA by trimmed description and stores it with the
    ''' description in a new dtCuenta row. Lista is the index of the row just added. For example,
    ''' with items 0 and 2 checked and item 1 unchecked, rows 0 and 1 receive items 0 and 2, and
    ''' item 1 is not sent.
    ''' </summary>
    Public Sub Grabar()

        dtCuenta.Clear()

        Dim Lista As Integer = 0
        For a = 0 To CheckedListBox1.Items.Count - 1
            If (CheckedListBox1.GetItemChecked(a) = True) Then
                Dim sucursalConta As String = (CheckedListBox1.Items(a))      ', ID
                Dim price As String = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "LTRIM(RTRIM(DESPLANCUENTA))", CheckedListBox1.Items(a).Trim, EmpCodigo)
                Dim x As DataRow = dtCuenta.NewRow
                dtCuenta.Rows.Add(x)
                dtCuenta.Rows(Lista).Item("DESCRIPCION") = CheckedListBox1.Items(a)     ', ID
                dtCuenta.Rows(Lista).Item("CODIGO") = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "LTRIM(RTRIM(DESPLANCUENTA))", CheckedListBox1.Items(a).Trim, EmpCodigo)     ', ID
                Lista += 1
            End If
        Next a

        ' On failure the list is kept as it is so the user can retry. On success Limpiar reloads
        ' the list from the database.
        If Not ProcesarDatos.ActualizarCuentas(dtCuenta, UsuCodigo, EmpCodigo) Then
            Mensaje("El registro no se ha grabado, vuelva a intentarlo")
            Exit Sub
        End If

        Mensaje("Registro grabado correctamente")
        CheckedListBox1.ClearSelected()
        Limpiar()

    End Sub

    ''' <summary>
    ''' Loads the accounts matching condiciones and adds each description already checked. The
    ''' duplicate test looks only at checked items, which is enough here because Limpiar empties the
    ''' list first. Label1 then shows the item count.
    ''' </summary>
    Private Sub CargarSucursal()

        If dtCuenta.Rows.Count > 0 Then
            dtCuenta.Rows.Clear()
        End If

        dtCuenta = ProcesarDatos.CuentaContable(condiciones, EmpCodigo)
        For i = 0 To dtCuenta.Rows.Count - 1
            Dim codigo As String = dtCuenta.Rows(i).Item("CODIGO")
            Dim nombre As String = dtCuenta.Rows(i).Item("DESCRIPCION")

            If CheckedListBox1.CheckedItems.Contains(dtCuenta.Rows(i).Item("DESCRIPCION")) = False Then
                CheckedListBox1.Items.Add(dtCuenta.Rows(i).Item("DESCRIPCION"), True)
            End If


        Next

        Label1.Text = "Total de Cuentas Contables:  " & CheckedListBox1.Items.Count

    End Sub

    ''' <summary>
    ''' Up or Down both move focus to TxtConta2, so the arrow keys toggle between the two range
    ''' fields.
    ''' </summary>
    Private Sub TxtConta1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtConta2.Focus()
                e.Handled = True

            Case Keys.Down
                TxtConta2.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Mirror of TxtConta1_KeyDown: either arrow key moves focus back to TxtConta1.
    ''' </summary>
    Private Sub Txtconta2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtConta1.Focus()
                e.Handled = True

            Case Keys.Down
                TxtConta1.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Characters not in StringCadena are rejected by zeroing tecla, which marks the key handled.
    ''' Enter moves focus to cmdActualizar. Unlike TxtConta1_KeyPress, the asterisk test runs even
    ''' when '*' is absent from StringCadena.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim tecla As Int16 = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                cmdActualizar.Focus()
            End If
        End If

        If tecla = 42 Then
            ' '*' opens the account lookup limited to postable accounts. A nonzero selected key
            ' fills Tag, the account number and the description label; the asterisk itself is
            ' never typed.
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TxtConta2.Tag = Campo_clave_tablas
                TxtConta2.SetText(Campo_numero_tablas)
                Label30.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A non-empty account is looked up by NUMPLANCUENTA among postable accounts of the company;
    ''' the extra condition is appended to the company code string. A match stores the code in Tag
    ''' and shows its description. A miss warns, blanks the box and returns focus. An empty box
    ''' resets Tag to 0.
    ''' </summary>
    Private Sub txtconta1_Validated(sender As Object, e As EventArgs) Handles TxtConta1.Validated
        If TxtConta1.Cuenta <> "" Then
            Dim codigo As Long = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
            If codigo <> 0 Then
                TxtConta1.Tag = codigo
                Label18.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", codigo.ToString, EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            End If
        Else
            TxtConta1.Tag = 0
            Label18.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same validation as txtconta1_Validated, applied to the upper bound and Label30.
    ''' </summary>
    Private Sub txtConta2_Validated(sender As Object, e As EventArgs) Handles TxtConta2.Validated
        If TxtConta2.Cuenta <> "" Then
            Dim codigo As Long = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, EmpCodigo & "  and asentable = 1")
            If codigo <> 0 Then
                TxtConta2.Tag = codigo
                Label30.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", codigo.ToString, EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta2.Cuenta = "0"
                TxtConta2.Text = ""
                TxtConta2.Mask = TxtConta2.Mask
                TxtConta2.Focus()
            End If
        Else
            TxtConta2.Tag = 0
            Label30.Text = ""
        End If
    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click

    End Sub

    ''' <summary>
    ''' Builds condiciones from whichever ends are filled. Both ends give an inclusive range, only
    ''' the first gives &gt;=, only the second gives &lt;=, and neither gives an empty filter. For
    ''' example, 1.1 to 1.3 gives "AND PL.NUMPLANCUENTA &gt;= '1.1' AND PL.NUMPLANCUENTA &lt;= '1.3'
    ''' ". Apostrophes are doubled so a quote in the input stays inside the SQL literal.
    ''' </summary>
    Private Sub cmdActualizar_Click(sender As Object, e As EventArgs) Handles cmdActualizar.Click
        condiciones = ""

        If TxtConta1.Cuenta <> "" And TxtConta2.Cuenta <> "" Then
            condiciones = condiciones & "AND PL.NUMPLANCUENTA >= '" & Replace(TxtConta1.Cuenta, "'", "''") & "' AND PL.NUMPLANCUENTA <= '" & Replace(TxtConta2.Cuenta, "'", "''") & "' "
        End If
        If TxtConta1.Cuenta <> "" And TxtConta2.Cuenta = "" Then
            condiciones = condiciones & "AND PL.NUMPLANCUENTA >= '" & Replace(TxtConta1.Cuenta, "'", "''") & "'"
        End If
        If TxtConta1.Cuenta = "" And TxtConta2.Cuenta <> "" Then
            condiciones = condiciones & "AND PL.NUMPLANCUENTA <= '" & Replace(TxtConta2.Cuenta, "'", "''") & "' "
        End If

        If dtCuenta.Rows.Count > 0 Then
            dtCuenta.Rows.Clear()
        End If

        dtCuenta = ProcesarDatos.CuentaContable(condiciones, EmpCodigo)

        Dim Lista As Integer = 0

        For a = 0 To dtCuenta.Rows.Count - 1
            Dim codigo As String = dtCuenta.Rows(a).Item("CODIGO")
            Dim nombre As String = dtCuenta.Rows(a).Item("DESCRIPCION")

            ' Checks all items, not just checked ones, so rerunning a range adds no duplicates and
            ' does not re-check an account the user has unchecked. New accounts are added checked.
            If CheckedListBox1.Items.Contains(dtCuenta.Rows(a).Item("DESCRIPCION")) = False Then

                CheckedListBox1.Items.Add(dtCuenta.Rows(a).Item("DESCRIPCION"), True)        ', Codigo

                CheckedListBox1.ValueMember = dtCuenta.Rows(a).Item("CODIGO")

            End If



        Next a

        Label18.Text = ""
        Label30.Text = ""

        ' Only the boxes and labels are cleared; the accumulated list stays for further ranges or
        ' Grabar.
        TxtConta1.Text = ""
        TxtConta2.Text = ""

        Label1.Text = "Total de Cuentas Contables:  " & CheckedListBox1.Items.Count

    End Sub

    Private Sub TxtConta1_TextChanged(sender As Object, e As EventArgs) Handles TxtConta1.TextChanged

    End Sub

    ''' <summary>
    ''' Same filtering as TxtConta2_KeyPress, except that Enter moves to TxtConta2 and the '*'
    ''' lookup runs only when '*' is in StringCadena.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim tecla As Int16 = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TxtConta2.Focus()
            End If
            If tecla = 42 Then
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TxtConta1.Tag = Campo_clave_tablas
                    TxtConta1.SetText(Campo_numero_tablas)
                    Label18.Text = Campo_descripcion_tablas
                End If
                tecla = 0
            End If
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConta2_TextChanged(sender As Object, e As EventArgs) Handles TxtConta2.TextChanged

    End Sub
End Class
End Namespace
