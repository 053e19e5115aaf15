' A lookup form: the user enters or searches a RUC or DNI, and the form fills the name and surname
' boxes from the LISTARUC table. It closes with OK only when a match yields a name. On load, the
' gradient background colours are read from ElriVo.xml beside the assembly, and on closing they
' are written back. The keypress handlers on the three text boxes filter characters against
' StringCadena, move focus on Enter and open a search dialog on '*'. They also refuse numbers
' already registered in CLIENTES for EmpCodigo, so BuscarCoinsidencias is the shared step that
' fills or clears the boxes.
Option Strict Off
Option Explicit On
Imports BD.DB
Imports BD
Imports System.Xml
Imports System.Drawing
Imports System.IO
Imports Stock
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Security
Imports System.Runtime.InteropServices
Namespace Stock
Partial Public Class RUC_SET
    'CABECERA - INICIO
    Dim sentCliente As New SentClientes.Clientes

    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Table the keypress handlers query through Descripcion_Tabla, on column RUC, to tell whether
    ''' the entered number is already registered.
    ''' </summary>
    Dim TABLACONSUTARUC As String = "CLIENTES"
    'Variables para almacenar los valores Color del Entorno 
    Dim Color1 As String
    Dim Color2 As String

    Dim codCobrador, codVendedor, codTipoCliente, codZona As Long
    Public codSucursal As Long
    Public win As WinPopup.WinPopup
    ''' <summary>
    ''' Source of the three per-column lookups in BuscarCoinsidencias.
    ''' </summary>
    Public SentRUC As New SentRUC.RUCPY

    ''' <summary>
    ''' Repaints so the gradient picks up the new colour, then records both colour names; these
    ''' fields are assigned only here, so _Closing saves whatever was last captured.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor. Any
    ''' exception is swallowed, such as the one the brush constructor raises for a zero-sized client
    ''' rectangle, so painting never fails.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim ffondo As Drawing.Brush
        Try
            ffondo = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
            BottomRightColor.Color, _
            LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(ffondo, Me.ClientRectangle)
        Catch
            'Do nothing
        Finally
            ' The brush stays Nothing when its constructor threw, so the check avoids disposing a
            ' null reference.
            If Not (ffondo Is Nothing) Then
                ffondo.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A full repaint on resize stretches the gradient to the new client size instead of leaving
    ''' stale areas.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder and applies entries under configuration/Usuario
    ''' whose key is the form name plus Color1 or Color2, for example "RUC_SETColor1". A missing
    ''' file throws from Load, and a missing section throws a null reference, because nothing here
    ''' catches either.
    ''' </summary>
    Private Sub Configuraciones()
        Dim myAsembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim localPath As String = myAsembly.Location
        Dim dirName As String = localPath
        dirName = System.IO.Path.GetDirectoryName(localPath)

        Dim oFile As New FileInfo(dirName & "\ElriVo.xml")
        Dim x As New System.Xml.XmlDocument
        x.Load(oFile.FullName)
        ' Only "add" elements are examined; other child nodes are skipped.
        For Each m_Nodo As XmlNode In x.Item("configuration").Item("Usuario")
            If m_Nodo.Name = "add" Then
                'Color1
                If m_Nodo.Attributes.GetNamedItem("key").Value = Me.Name().ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(m_Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                'Color2
                If m_Nodo.Attributes.GetNamedItem("key").Value = Me.Name().ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(m_Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It reloads the same file, overwrites the value attribute of
    ''' matching keys with Color1 and Color2, and saves. Keys that are absent are never added, so a
    ''' form without entries never persists its colours.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim myAsembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim localPath As String = myAsembly.Location
        Dim dirName As String = localPath
        dirName = System.IO.Path.GetDirectoryName(localPath)

        Dim oFile As New FileInfo(dirName & "\ElriVo.xml")
        Dim x As New System.Xml.XmlDocument
        x.Load(oFile.FullName)
        For Each m_Nodo As XmlNode In x.Item("configuration").Item("Usuario")
            If m_Nodo.Name = "add" Then
                'Color1
                If m_Nodo.Attributes.GetNamedItem("key").Value = Me.Name().ToString & "Color1" Then
                    m_Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                'Color2
                If m_Nodo.Attributes.GetNamedItem("key").Value = Me.Name().ToString & "Color2" Then
                    m_Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        x.Save(oFile.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Escape (27) closes the form without setting
    ''' DialogResult.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Grabar treats empty name boxes as "no match", so clearing both here makes a failed lookup
    ''' block acceptance.
    ''' </summary>
    Private Sub Limpiar()
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox4.Tag = 0
    End Sub
    Private Sub Texto()
        Label2.Text = "Nombre"
        Label3.Text = "Apellido (Razón Social)"
        Label4.Text = "RUC"
        ' Style 103 formats the latest fechabase as dd/mm/yyyy.
        Label1.Text = "Datos Actualizados. Fecha: " & funcion.ExecuteScalar("  SELECT (convert(varchar(10), MAX(fechabase), 103)) FROM LISTARUC")
        ' Configurando el botón Grabar
        cmdGrabar.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        cmdGrabar.ForeColor = Color.SteelBlue
        cmdGrabar.Text = "&A C E P T A R"
        ToolTip1.SetToolTip(cmdGrabar, "Importa los datos introducidos")


        ' Added here rather than with Handles, so it is attached once per Load, since Texto runs
        ' from _Load.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Limpiar runs before the colours are applied and runs again inside Nuevo, which leaves focus
    ''' in the RUC box.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        Nuevo()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is attached with AddHandler.
    ''' </summary>
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub
    Private Sub Nuevo()

        Limpiar()
        TextBox4.Focus()
    End Sub
    ''' <summary>
    ''' Requires a non-blank number, then repeats the lookup so the name boxes match the current
    ''' text. If the lookup finds nothing, BuscarCoinsidencias clears both boxes and shows "No se
    ''' encontraron coincidencias", and the form stays open with focus back on the number.
    ''' </summary>
    Private Sub Grabar()
        If TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese un DNI o un RUC", win)
            TextBox4.Focus()
            Exit Sub
        End If
        BuscarCoinsidencias(TextBox4.Text.Trim)
        ' Both boxes must be blank to block; one filled box is enough to accept.
        If TextBox2.Text.Trim = "" And TextBox3.Text.Trim = "" Then
            TextBox4.Focus()
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancelar()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Any character not in StringCadena is swallowed, so Enter (13) and '*' (42) act only if
    ''' StringCadena contains them. Enter moves to TextBox3. '*' opens the LISTARUC search on
    ''' DENOMINACION and puts the chosen value into TextBox4.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("LISTARUC", "DENOMINACION", "NUMRUC", "LTRIM(RTRIM(NUMRUC)) + '-'+ LTRIM(RTRIM(CODIGO))", "Buscar denominación de Personas", " 1 =", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of "0" is treated as no selection, and the boxes are left untouched.
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox4.Text = MdBuscador.Campo_numero_tablas
                    ' "0" from Descripcion_Tabla is treated as not registered, so only
                    ' unregistered numbers are looked up. Otherwise the registered surname and
                    ' name are shown and the boxes are cleared.
                    If funcion.Descripcion_Tabla("RUC", TABLACONSUTARUC, "RUC", TextBox4.Text.Trim, CStr(EmpCodigo)) = "0" Then
                        BuscarCoinsidencias(TextBox4.Text.Trim)
                    Else
                        MsgBox("La persona " & funcion.Descripcion_Tabla("rtrim(ltrim(apellido)) + ' ' + rtrim(ltrim(nombre))", TABLACONSUTARUC, "RUC", TextBox4.Text.Trim, CStr(EmpCodigo)) & " ya fue ingresado al sistema ")
                        Limpiar()
                        Exit Sub
                    End If
                End If
                ' Zeroing the key keeps the '*' itself out of the box.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then

            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filtering and '*' search as TextBox2_KeyPress, except that Enter moves focus to the
    ''' accept button.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("LISTARUC", "DENOMINACION", "NUMRUC", "LTRIM(RTRIM(NUMRUC)) + '-'+ LTRIM(RTRIM(CODIGO))", "Buscar denominación de Personas", " 1 =", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox4.Text = MdBuscador.Campo_numero_tablas
                    If funcion.Descripcion_Tabla("RUC", TABLACONSUTARUC, "RUC", TextBox4.Text.Trim, CStr(EmpCodigo)) = "0" Then
                        BuscarCoinsidencias(TextBox4.Text.Trim)
                    Else
                        MsgBox("La persona " & funcion.Descripcion_Tabla("rtrim(ltrim(apellido)) + ' ' + rtrim(ltrim(nombre))", TABLACONSUTARUC, "RUC", TextBox4.Text.Trim, CStr(EmpCodigo)) & " ya fue ingresado al sistema ")
                        Limpiar()
                        Exit Sub
                    End If
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then

            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter runs the duplicate check and then the lookup, and moves focus to cmdGrabar only when
    ''' the number is not registered. Enter keeps KeyAscii at 13, so the keystroke is not marked
    ''' handled. The '*' branch clears on a duplicate but still falls through to mark the key
    ''' handled.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If (funcion.Descripcion_Tabla("RUC", TABLACONSUTARUC, "RUC", TextBox4.Text.Trim, CStr(EmpCodigo))) = "0" Then
                    BuscarCoinsidencias(TextBox4.Text.Trim)
                Else
                    MsgBox("La persona " & funcion.Descripcion_Tabla("rtrim(ltrim(apellido)) + ' ' + rtrim(ltrim(nombre))", TABLACONSUTARUC, "RUC", TextBox4.Text.Trim, CStr(EmpCodigo)) & " ya fue ingresado al sistema ")
                    Limpiar()


                    Exit Sub
                End If
                cmdGrabar.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("LISTARUC", "DENOMINACION", "NUMRUC", "LTRIM(RTRIM(NUMRUC)) + '-'+ LTRIM(RTRIM(CODIGO))", "Buscar denominación de Personas", " 1 =", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox4.Text = MdBuscador.Campo_numero_tablas
                    If funcion.Descripcion_Tabla("RUC", TABLACONSUTARUC, "RUC", TextBox4.Text.Trim, CStr(EmpCodigo)) = "0" Then
                        BuscarCoinsidencias(TextBox4.Text.Trim)
                    Else
                        MsgBox("La persona " & funcion.Descripcion_Tabla("rtrim(ltrim(apellido)) + ' ' + rtrim(ltrim(nombre))", TABLACONSUTARUC, "RUC", TextBox4.Text.Trim, CStr(EmpCodigo)) & " ya fue ingresado al sistema ")
                        Limpiar()
                    End If
                End If

                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then

            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down cycle focus through the boxes; going down, the order is TextBox2, TextBox3,
    ''' TextBox4 and back to TextBox2. Marking the key handled stops the box processing the arrow
    ''' itself.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Makes three separate Existe_RUC calls, each matching the given text against NUMRUC + '-' +
    ''' CODIGO, so the input must carry the code after a hyphen. A denomination of "0" is treated as
    ''' no match: the boxes are cleared and a message is shown.
    ''' </summary>
    Private Sub BuscarCoinsidencias(ByVal ruc As String)
        Dim numruc As String = Me.SentRUC.Existe_RUC("NUMRUC", "LISTARUC", "NUMRUC + '-' + CODIGO", ruc)
        Dim codigo As String = Me.SentRUC.Existe_RUC("CODIGO", "LISTARUC", "NUMRUC + '-' + CODIGO", ruc)
        Dim denominacion As String = Me.SentRUC.Existe_RUC("DENOMINACION", "LISTARUC", "NUMRUC + '-' + CODIGO", ruc)
        denominacion = denominacion.Replace("\", "Ñ")
        denominacion = denominacion.Replace("+æ", "Ñ")
        If denominacion.Trim <> "0" Then
            Dim pos As Integer
            Dim Apellido As String
            Dim Nombre As String
            ' Only the first comma splits the denomination. For "GOMEZ PEREZ, ANA MARIA", pos is
            ' 12, so Apellido is "GOMEZ PEREZ" and Nombre is " ANA MARIA" before trimming.
            pos = InStr(1, denominacion, ",")
            If pos > 0 Then
                Apellido = Mid(denominacion, 1, pos - 1)
                Nombre = Mid(denominacion, pos + 1)
                TextBox2.Text = Nombre.Trim
                TextBox3.Text = Apellido.Trim
            Else
                ' A single space trims to blank in Grabar, but TextBox3 holds the whole
                ' denomination, so acceptance still succeeds.
                TextBox2.Text = " "
                TextBox3.Text = denominacion.Trim
            End If
        Else
            Me.Limpiar()
            Mensaje("No se encontraron coincidencias", win)
        End If
    End Sub
    ''' <summary>
    ''' Runs the lookup whenever focus leaves a non-blank box, including after Enter has already
    ''' looked it up. Unlike the Enter path, this does not consult TABLACONSUTARUC.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim <> "" Then
            BuscarCoinsidencias(TextBox4.Text.Trim)
        End If
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
End Class
End Namespace
