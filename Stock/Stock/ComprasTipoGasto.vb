' Splits a purchase's exempt and taxed amounts into DEBE and HABER detail lines, each keyed by
' sucursal, tipo de gasto, centro de costo and cuenta contable. The lines live in the in-memory
' table dtDetalle, which is shown read-only in dgDetalle. The caller fills the public totals,
' DtDatos, modificar, canDecimales, Codigo and codProveedor before the form loads. _Load rebuilds
' the table from DtDatos through MakeDataset, which every add or edit also goes through, and
' Totales then writes the amounts still to be distributed into TxtMoneda3 to TxtMoneda6. Aceptar
' returns OK only when none of those four boxes is above zero. The form's gradient colours are
' read from ElriVo.xml on load and written back on close.
Imports System.IO
Imports System.Xml

Namespace Stock
Partial Public Class ComprasTipoGasto
    Inherits System.Windows.Forms.Form
    Private sentFacturaPagar As New SentFacturaAPagar.FacturaAPagar
    ''' <summary>
    ''' When 1, a clicked grid row is loaded for editing and focus returns to the movement combo,
    ''' and _Load builds two starting lines if DtDatos brings none. When 0, focus goes to Aceptar
    ''' instead.
    ''' </summary>
    Public modificar As Integer
    ''' <summary>
    ''' Copied into the TxtMonedaDecimales of all six amount boxes in _Load, before any amount is
    ''' shown.
    ''' </summary>
    Public canDecimales As Integer
    Public Moneda As Long
    Public TotalImporte As Decimal
    ''' <summary>
    ''' MakeTableDetalle replaces this instance with a table named "dtDetalle", which is the name
    ''' MakeStyle's MappingName must match for the grid style to apply.
    ''' </summary>
    Public dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' Written as CODCOMPRA on every line that AgregarDetalle adds.
    ''' </summary>
    Public Codigo As Long
    Public Origen As Long
    ''' <summary>
    ''' Source rows copied into dtDetalle by CargarDetalle during _Load. CargarDetalle disposes this
    ''' table when it finishes.
    ''' </summary>
    Public DtDatos As New DataTable("DETALLE")

    ''' <summary>
    ''' Amounts to distribute per side and kind. Totales subtracts the sums of the matching lines
    ''' from these to get the remaining differences.
    ''' </summary>
    Public TotalExentaDebe As Decimal
    Public TotalGravadaDebe As Decimal
    Public TotalExentaHaber As Decimal
    Public TotalGravadaHaber As Decimal

    ''' <summary>
    ''' Shared loop counter. AgregarDetalle uses it for its duplicate scan, and MakeDataset then
    ''' reuses it as the new LIN value.
    ''' </summary>
    Dim i As Integer
    Private Linea As Integer
    Private EstadoDetalle As Integer
    ''' <summary>
    ''' Holds the row that MakeDataset most recently appended.
    ''' </summary>
    Private newRow1 As DataRow
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Used in _Load to look up the supplier's CODPLANCUENTA for the automatic HABER line.
    ''' </summary>
    Public codProveedor As Long

    ''' <summary>
    ''' Texto runs first to set captions, fonts, read-only difference boxes and the Escape handler.
    ''' Limpiar then blanks the inputs and sets their key tags to 0.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Texto()
        Limpiar()
    End Sub

    ''' <summary>
    ''' Keeps the chosen colour names in Color1 and Color2 for _Closing to save, and repaints so the
    ''' gradient shows the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient between the two colour controls.
    ''' Painting errors are swallowed, and the brush is disposed in every case.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim k As Brush = Nothing
        Try
            k = New System.Drawing.Drawing2D.LinearGradientBrush(MyBase.ClientRectangle, _
                    TopLeftColor.Color, BottomRightColor.Color, _
                     System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(k, MyBase.ClientRectangle)
        Catch
        Finally
            If Not k Is Nothing Then k.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Repaints on resize so the gradient is redrawn to fit the new client rectangle.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Reads the form's two gradient colours from ElriVo.xml beside the assembly, under
    ''' configuration/Usuario, keyed by the form name plus "Color1" or "Color2". The file and that
    ''' element must exist; nothing here catches the error.
    ''' </summary>
    Private Sub Configuraciones()
        Dim objFileInfo As FileInfo
        Dim xmlDocDatos As XmlDocument
        Dim xmlnod As XmlNode
        Dim myAssembly As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strAssemblyFile As String = myAssembly.Location
        Dim strAssemblyPath As String = strAssemblyFile
        strAssemblyPath = IO.Path.GetDirectoryName(strAssemblyFile)
        ' The settings file is located from the assembly's own folder, not from the working
        ' directory.
        objFileInfo = New FileInfo(strAssemblyPath & "\" & "ElriVo.xml")
        xmlDocDatos = New XmlDocument
        ' With no resolver, external DTDs and entities referenced by the file are not fetched when
        ' it loads.
        xmlDocDatos.XmlResolver = Nothing
        xmlDocDatos.Load(objFileInfo.FullName)
        ' Only "add" children of configuration/Usuario are examined. The form name followed by
        ' "Color1" or "Color2" selects which colour control the value is loaded into.
        For Each xmlnod In xmlDocDatos.Item("configuration").Item("Usuario")
            If xmlnod.Name = "add" Then
                If xmlnod.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                End If
                If xmlnod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(xmlnod.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlnod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(xmlnod.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current colour names back into ElriVo.xml. Only existing keys are updated; a
    ''' missing key is not added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim objFileInfo As FileInfo
        Dim xmlDocDatos As XmlDocument
        Dim xmlnod As XmlNode
        Dim myAssembly As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strAssemblyFile As String = myAssembly.Location
        Dim strAssemblyPath As String = strAssemblyFile
        strAssemblyPath = IO.Path.GetDirectoryName(strAssemblyFile)
        ' Uses the same file and the same key scheme as Configuraciones, so the keys read on load
        ' are the ones rewritten here.
        objFileInfo = New FileInfo(strAssemblyPath & "\" & "ElriVo.xml")
        xmlDocDatos = New XmlDocument
        xmlDocDatos.XmlResolver = Nothing
        xmlDocDatos.Load(objFileInfo.FullName)
        For Each xmlnod In xmlDocDatos.Item("configuration").Item("Usuario")
            If xmlnod.Name = "add" Then
                If xmlnod.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                End If
                If xmlnod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 are the names captured by ColorChanged.
                    xmlnod.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlnod.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xmlnod.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is saved on every close, whether the form was accepted or cancelled.
        xmlDocDatos.Save(objFileInfo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress by Texto. Escape (character 27) closes the form without
    ''' setting DialogResult to OK.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Empties every entry box and the four difference boxes. A 0 in a Tag means no key has been
    ''' chosen.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TxtConta1.Tag = 0
        TextBox17.Text = ""
        Label12.Text = ""
        TxtConta1.Reset = True
        Label2.Text = ""
        Label2.Tag = 0
        Label6.Text = ""
        Label15.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        EstadoDetalle = 0
        Linea = 0
    End Sub
    ''' <summary>
    ''' Boxes 3 to 6 are made read-only because their values come only from Totales and
    ''' CargarLineaDetalle.
    ''' </summary>
    Private Sub Texto()
        Label7.Text = "Cuenta Contable*"
        Label3.Text = "Exenta"
        Label4.Text = "Gravada"
        Label5.Text = "Movimiento"
        Label1.Text = "Gasto*"

        Label9.Text = "Exenta"
        Label8.Text = "Gravada"
        Label11.Text = "Exenta"
        Label10.Text = "Gravada + Iva"

        Label14.Text = "Centro de Costo*"

        LinkLabel1.Text = "Agregar"
        LinkLabel2.Text = "Eliminar"
        cmdAceptar.Text = "&Aceptar"
        Tool1.SetToolTip(cmdAceptar, "Acepta un registro")

        Label9.Font = New Font("Microsoft Sans Serif", CSng(8), FontStyle.Bold)
        TxtMoneda3.Font = New Font("Microsoft Sans Serif", CSng(8), FontStyle.Bold)
        Label8.Font = New Font("Microsoft Sans Serif", CSng(8), FontStyle.Bold)
        TxtMoneda4.Font = New Font("Microsoft Sans Serif", CSng(8), FontStyle.Bold)
        Label11.Font = New Font("Microsoft Sans Serif", CSng(8), FontStyle.Bold)
        TxtMoneda5.Font = New Font("Microsoft Sans Serif", CSng(8), FontStyle.Bold)
        Label10.Font = New Font("Microsoft Sans Serif", CSng(8), FontStyle.Bold)
        TxtMoneda6.Font = New Font("Microsoft Sans Serif", CSng(8), FontStyle.Bold)

        TxtMoneda3.ReadOnly = True
        TxtMoneda4.ReadOnly = True
        TxtMoneda5.ReadOnly = True
        TxtMoneda6.ReadOnly = True
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Decimals are applied to the amount boxes before CargarDetalle formats any amount through
    ''' them. CargarComboBox leaves the movement on DEBE with Tag 0.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Configuraciones()
        TxtMoneda1.TxtMonedaDecimales = canDecimales
        TxtMoneda2.TxtMonedaDecimales = canDecimales
        TxtMoneda3.TxtMonedaDecimales = canDecimales
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        dtDetalle.Rows.Clear()
        MakeTableDetalle()
        CargarComboBox()
        CargarDetalle(DtDatos)

        ' Focus starts on the combo only for an empty table in edit mode; in every other case it
        ' starts on Aceptar.
        If dtDetalle.Rows.Count = 0 Then
            If modificar = 1 Then
                ComboBox1.Focus()
            Else
                cmdAceptar.Focus()
            End If
        Else
            cmdAceptar.Focus()
        End If
        ' Runs the three validators only when sucursal, centro and tipo de gasto all hold text.
        ' These fill their tags and labels, and TextBox1_Validated also sets the default account.
        If TextBox17.Text <> "" And TextBox2.Text <> "" And TextBox1.Text <> "" Then
            TextBox17_Validated(Nothing, Nothing)
            TextBox2_Validated(Nothing, Nothing)
            TextBox1_Validated(Nothing, Nothing)
        End If

        ' Tries to build a starting pair of lines. The entry values are saved first because each
        ' AgregarDetalle that succeeds clears them through AgregarNuevoDetalle. Worked example
        ' with both sides totalling 100 exempt and 500 taxed: the HABER line takes 100 and 500
        ' from TxtMoneda5/6. The DEBE amounts are then placed in TxtMoneda5/6 as a carrier, copied
        ' to TxtMoneda1/2, and checked against TxtMoneda3/4, which also read 100 and 500. All four
        ' differences end at 0.
        If dtDetalle.Rows.Count = 0 And modificar = 1 Then
            Dim NumTipoGasto As String
            Dim NumCentro As String
            Dim NumSucursal As String
            NumTipoGasto = TextBox1.Text.Trim
            NumCentro = TextBox2.Text.Trim
            NumSucursal = TextBox17.Text.Trim
            ' A Tag of 1 marks HABER, so AgregarDetalle skips its sucursal and tipo de gasto
            ' checks for this line.
            ComboBox1.Tag = 1
            ComboBox1.Text = "HABER"

            ' The HABER line is posted to the account stored on the supplier record.
            TxtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PROVEEDOR", _
                                                        "CODPROVEEDOR", codProveedor, Principal.EmpCodigo)
            TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)
            Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)

            TxtConta1.SetText(TxtConta1.Text)
            ' The table is still empty, so TxtMoneda5/6 hold the full HABER totals that Totales
            ' placed there.
            TxtMoneda1.Text = TxtMoneda5.Text
            TxtMoneda2.Text = TxtMoneda6.Text

            AgregarDetalle()

            TextBox1.Text = NumTipoGasto
            TextBox1_Validated(Nothing, Nothing)
            TextBox2.Text = NumCentro
            TextBox2_Validated(Nothing, Nothing)
            TextBox17.Text = NumSucursal
            TextBox17_Validated(Nothing, Nothing)

            ' The HABER line has already been added, so the next Totales call inside MakeDataset
            ' overwrites these boxes again. Until then they carry the DEBE totals into
            ' TxtMoneda1/2.
            TxtMoneda5.Text = TotalExentaDebe
            TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            TxtMoneda6.Text = TotalGravadaDebe
            TxtMoneda6.TextoSQL(TxtMoneda6.Text)

            ComboBox1.Tag = 0
            ComboBox1.Text = "DEBE"

            ' The DEBE line is posted to the account linked to the restored tipo de gasto.
            TxtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "TIPOGASTODET", "CODTIPOGASTODET", TextBox1.Tag, Principal.EmpCodigo)
            TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)
            Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)

            TxtConta1.SetText(TxtConta1.Text)
            TxtMoneda1.Text = TxtMoneda5.Text
            TxtMoneda2.Text = TxtMoneda6.Text

            AgregarDetalle()
        End If

    End Sub


    ''' <summary>
    ''' Keys absent from Principal.StringCadena are discarded. Enter moves to the sucursal for DEBE,
    ''' and straight to the account for HABER, whose lines need no sucursal or gasto.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If ComboBox1.Text = "DEBE" Then
                    TextBox17.Focus()
                Else
                    TxtConta1.Focus()
                End If
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the account when a tipo de gasto is typed, and to Aceptar when the box is
    ''' empty. An asterisk opens the lookup instead of being typed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox1.Text.Trim <> "" Then
                    TxtConta1.Focus()
                Else
                    cmdAceptar.Focus()
                End If
            End If
            If KeyAscii = 42 Then
                ' The lookup returns its choice in Campo_clave_tablas, Campo_numero_tablas and
                ' Campo_descripcion_tablas. A key of 0 is treated as nothing chosen.
                Buscar_Tabla("TIPOGASTODET", "DESTIPOGASTODET", "CODTIPOGASTODET", "NUMTIPOGASTODET", "Buscar Tipo de Gasto", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                    ' ISNULL makes a tipo de gasto without an account yield key 0. The account
                    ' description may then come back as "0", which the check below blanks.
                    TxtConta1.Tag = sentFuncion.Validar_Tabla("ISNULL(CODPLANCUENTA, 0)", "TIPOGASTODET", "CODTIPOGASTODET", Val(TextBox1.Tag), Principal.EmpCodigo)
                    TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)
                    Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)
                    TxtConta1.SetText(TxtConta1.Text)
                    If Label6.Text.Trim = "0" Then
                        Label6.Text = ""
                    End If
                End If
                ' Setting KeyAscii to 0 swallows the asterisk so it does not enter the box.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the exempt amount. An asterisk searches PLANCUENTAS using a filter text
    ''' that names asentable accounts and a company.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TxtConta1.Tag = Campo_clave_tablas
                    TxtConta1.SetText(Campo_numero_tablas)
                    Label6.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Enter chain runs exempt amount, taxed amount, then the Agregar link, whose Enter handler
    ''' adds the line.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                LinkLabel1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow navigation. Down runs TextBox1, TxtConta1, TxtMoneda1, TxtMoneda2, ComboBox1 and back
    ''' to TextBox1, so it skips sucursal and centro. Up from TextBox1 goes back through TextBox2
    ''' and TextBox17 to the combo.
    ''' </summary>
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                ComboBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ComboBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The local Codigo hides the form's Codigo field; within this method it holds the account key.
    ''' A Cuenta of "0" means no account was typed, so the key is cleared and no lookup is made.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        Dim Codigo As Long

        If TxtConta1.Cuenta = "0" Then
            TxtConta1.Tag = 0
            Exit Sub
        End If

        ' Appending "and asentable = 1" to the company argument limits the match to postable
        ' accounts of that company.
        Codigo = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, Principal.EmpCodigo & "  and asentable = 1")

        If Codigo <> 0 Then
            TxtConta1.Tag = Codigo
            Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Codigo.ToString, Principal.EmpCodigo)
        Else
            ' An unknown account is reported, the box is emptied and key focus is sent back to it.
            Dim Mensaje As String = "La cuenta contable no existe, ingrese otra"
            Dim popup As WinPopup.WinPopup = Nothing
            Principal.Mensaje(Mensaje, popup)
            TxtConta1.Cuenta = "0"
            TxtConta1.Text = ""
            TxtConta1.Mask = TxtConta1.Mask
            TxtConta1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A blank amount becomes 0 because AgregarDetalle applies CDec to this text, and CDec fails on
    ''' an empty string.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If TxtMoneda1.Text = "" Then
            TxtMoneda1.TextoSQL("0")
        End If
    End Sub
    Private Sub TxtMoneda2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.Validated
        If TxtMoneda2.Text = "" Then
            TxtMoneda2.TextoSQL("0")
        End If
    End Sub

    ''' <summary>
    ''' Shows any message the dependent-code validation returns. It then replaces the account with
    ''' the tipo de gasto's default account, so an account typed before the gasto is overwritten.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptar, TextBox1, Label2, "CODTIPOGASTODET", "TIPOGASTODET", "DESTIPOGASTODET", "NUMTIPOGASTODET", Principal.EmpCodigo), WinPopup1)
        TxtConta1.Tag = sentFuncion.Validar_Tabla("ISNULL(CODPLANCUENTA, 0)", "TIPOGASTODET", "CODTIPOGASTODET", Val(TextBox1.Tag), Principal.EmpCodigo)
        TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)
        Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)
        TxtConta1.SetText(TxtConta1.Text)
        If Label6.Text.Trim = "0" Then
            Label6.Text = ""
        End If
    End Sub

#Region "DETALLE"

    ''' <summary>
    ''' Amounts are stored as the formatted text of the amount boxes and converted with CDec
    ''' wherever they are summed. MOVIMIENTO holds the combo Tag: 0 for DEBE, 1 for HABER.
    ''' </summary>
    Private Sub MakeTableDetalle()
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Clear()
        Dim col0 As New DataColumn("LIN", GetType(Long))
        Dim col1 As New DataColumn("CODCOMPRA", GetType(Long))
        Dim col3 As New DataColumn("CODPLANCUENTA", GetType(Long))
        Dim col4 As New DataColumn("NUMPLANCUENTA", GetType(String))
        Dim col5 As New DataColumn("DESPLANCUENTA", GetType(String))
        Dim col6 As New DataColumn("IMPORTEEXENTA", GetType(String))
        Dim col7 As New DataColumn("IMPORTEGRAVADA", GetType(String))
        Dim col8 As New DataColumn("MOVIMIENTO", GetType(Byte))
        Dim col9 As New DataColumn("DESMOVIMIENTO", GetType(String))
        Dim col2 As New DataColumn("CODTIPOGASTO", GetType(Long))
        Dim col17 As New DataColumn("NUMTIPOGASTO", GetType(String))
        Dim col14 As New DataColumn("DESTIPOGASTO", GetType(String))

        Dim col14p2 As New DataColumn("CODCENTRO", GetType(Long))
        Dim col14p3 As New DataColumn("NUMCENTRO", GetType(String))
        Dim col14p4 As New DataColumn("DESCENTRO", GetType(String))

        Dim Codsucursal As New DataColumn("CODSUCURSAL", GetType(Long))
        Dim NumSucursal As New DataColumn("NUMSUCURSAL", GetType(String))

        dtDetalle.Columns.Add(col0)
        dtDetalle.Columns.Add(col1)
        dtDetalle.Columns.Add(col3)
        dtDetalle.Columns.Add(col4)
        dtDetalle.Columns.Add(col5)
        dtDetalle.Columns.Add(col6)
        dtDetalle.Columns.Add(col7)
        dtDetalle.Columns.Add(col8)
        dtDetalle.Columns.Add(col9)
        dtDetalle.Columns.Add(col2)
        dtDetalle.Columns.Add(col17)
        dtDetalle.Columns.Add(col14)
        dtDetalle.Columns.Add(col14p2)
        dtDetalle.Columns.Add(col14p3)
        dtDetalle.Columns.Add(col14p4)
        dtDetalle.Columns.Add(Codsucursal)
        dtDetalle.Columns.Add(NumSucursal)
    End Sub

    ''' <summary>
    ''' Overwrites the grid's current row only when it is highlighted, which dgDetalle_MouseUp does
    ''' with Select. Merely being current, as MostrarDataGrid leaves the last row, causes an append.
    ''' Worked example: with two rows and none highlighted, i becomes 3, LIN is 3 and the values go
    ''' to index 2. Afterwards totals, grid and inputs are refreshed, in that order.
    ''' </summary>
    Private Sub MakeDataset(ByVal CodCompra As Long, ByVal Codsucursal As Long, ByVal codPlanCuentas As Long, ByVal numPlanCuentas As String, _
                            ByVal desPlanCuentas As String, ByVal ImporteExenta As String, ByVal ImporteGravada As String, ByVal movimiento As Byte, _
                            ByVal desMovimiento As String, ByVal codTipoGasto As Long, ByVal numTipoGasto As String, _
                            ByVal numsucursal As String, _
                            ByVal desTipoGasto As String, ByVal codCentro As Long, ByVal numCentro As String, ByVal desCentro As String)

        Dim t As Integer

        If dgDetalle.CurrentRowIndex < 0 Then
            t = 0
        Else
            If dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) = False Then
                t = 0
            Else
                t = 1
            End If
        End If

        If t > 0 Then
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODCOMPRA") = CodCompra
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODPLANCUENTA") = codPlanCuentas
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("NUMPLANCUENTA") = numPlanCuentas
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DESPLANCUENTA") = desPlanCuentas
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("IMPORTEEXENTA") = ImporteExenta
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("IMPORTEGRAVADA") = ImporteGravada
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("MOVIMIENTO") = movimiento
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DESMOVIMIENTO") = desMovimiento
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODTIPOGASTO") = codTipoGasto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("NUMTIPOGASTO") = numTipoGasto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DESTIPOGASTO") = desTipoGasto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODSUCURSAL") = Codsucursal
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("NUMSUCURSAL") = numsucursal

            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DESCENTRO") = desCentro
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODCENTRO") = codCentro
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("NUMCENTRO") = numCentro

        Else
            ' The new row is appended last, so index i - 1 addresses it.
            i = dtDetalle.Rows.Count + 1
            newRow1 = dtDetalle.NewRow
            newRow1("LIN") = i
            dtDetalle.Rows.Add(newRow1)
            dtDetalle.Rows(i - 1)("CODCOMPRA") = CodCompra
            dtDetalle.Rows(i - 1)("CODSUCURSAL") = Codsucursal
            dtDetalle.Rows(i - 1)("CODPLANCUENTA") = codPlanCuentas
            dtDetalle.Rows(i - 1)("NUMPLANCUENTA") = numPlanCuentas
            dtDetalle.Rows(i - 1)("DESPLANCUENTA") = desPlanCuentas
            dtDetalle.Rows(i - 1)("IMPORTEEXENTA") = ImporteExenta
            dtDetalle.Rows(i - 1)("IMPORTEGRAVADA") = ImporteGravada
            dtDetalle.Rows(i - 1)("MOVIMIENTO") = movimiento
            dtDetalle.Rows(i - 1)("DESMOVIMIENTO") = desMovimiento
            dtDetalle.Rows(i - 1)("CODTIPOGASTO") = codTipoGasto
            dtDetalle.Rows(i - 1)("NUMTIPOGASTO") = numTipoGasto
            dtDetalle.Rows(i - 1)("NUMSUCURSAL") = numsucursal
            dtDetalle.Rows(i - 1)("DESTIPOGASTO") = desTipoGasto

            dtDetalle.Rows(i - 1)("DESCENTRO") = desCentro
            dtDetalle.Rows(i - 1)("CODCENTRO") = codCentro
            dtDetalle.Rows(i - 1)("NUMCENTRO") = numCentro
        End If
        ' Totales must run before the inputs are cleared so the difference boxes match the updated
        ' table.
        Totales()
        MostrarDataGrid()
        AgregarNuevoDetalle()
    End Sub

    ''' <summary>
    ''' Sorting stays off because the code indexes dtDetalle.Rows by the grid's CurrentRowIndex,
    ''' which assumes both list the rows in the same order. The style is rebuilt on every redisplay.
    ''' </summary>
    Private Sub MakeStyle()
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "dtDetalle"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False
        ts1.ReadOnly = True

        Dim TextCol As DataGridTextBoxColumn

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DESMOVIMIENTO"
        TextCol.HeaderText = "Mov."
        TextCol.Width = 70
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NUMSUCURSAL"
        TextCol.HeaderText = "Sucursal"
        TextCol.Width = 55
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NUMTIPOGASTO"
        TextCol.HeaderText = "Gasto"
        TextCol.Width = 50
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DESTIPOGASTO"
        TextCol.HeaderText = ""
        TextCol.Width = 140
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NUMCENTRO"
        TextCol.HeaderText = "Centro"
        TextCol.Width = 50
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DESCENTRO"
        TextCol.HeaderText = ""
        TextCol.Width = 140
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NUMPLANCUENTA"
        TextCol.HeaderText = "Cuenta"
        TextCol.Width = 85
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DESPLANCUENTA"
        TextCol.HeaderText = ""
        TextCol.Width = 140
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "IMPORTEEXENTA"
        TextCol.HeaderText = "Exenta "
        TextCol.Width = 90
        TextCol.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "IMPORTEGRAVADA"
        TextCol.HeaderText = "Gravada "
        TextCol.Width = 90
        TextCol.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(TextCol)

        ts1.SelectionBackColor = Color.PaleGreen
        ts1.HeaderFont = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1)

    End Sub

    ''' <summary>
    ''' With rows present, binds the table and makes the last row current without highlighting it.
    ''' With no rows, unbinds the grid.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Dim RowSel As Integer
        If dtDetalle.Rows.Count <> 0 Then
            Me.MakeStyle()
            dgDetalle.DataSource = dtDetalle
            RowSel = dtDetalle.Rows.Count - 1
            Dim cell As New System.Windows.Forms.DataGridCell(RowSel, 0)
            dgDetalle.CurrentCell = cell
            If modificar = 0 Then
                cmdAceptar.Focus()
            Else
                ComboBox1.Focus()
            End If
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' In edit mode, highlights the clicked row and loads it into the inputs, which is what makes
    ''' the next MakeDataset overwrite that row. Any error while loading is ignored and focus still
    ''' returns to the combo.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If modificar = 0 Then
            cmdAceptar.Focus()
        Else
            Try
                dgDetalle.Select(dgDetalle.CurrentRowIndex)
                CargarLineaDetalle()
                ComboBox1.Focus()
            Catch ex As Exception
            Finally
                ComboBox1.Focus()
            End Try
        End If
    End Sub

#Region "Agrgar/Editar/Eliminar"
    ''' <summary>
    ''' The checks run in this order: sucursal and tipo de gasto (DEBE only), account, amount
    ''' against the remaining difference of the line's side, a non-zero amount, and then duplicates.
    ''' </summary>
    Private Sub AgregarDetalle()
        Dim PrecioCosto, PrecioVenta, CostoDolar, CostoReal, Ganancia As Decimal
        Dim Iva As Decimal
        Dim movimiento As Decimal

        If TextBox17.Text = "" And ComboBox1.Tag = 0 Then
            Principal.Mensaje("Ingrese una Sucursal", WinPopup1)
            TextBox17.Focus()
            Exit Sub
        End If


        If TextBox1.Text = "" And ComboBox1.Tag = 0 Then
            Principal.Mensaje("Ingrese un Tipo de Gasto", WinPopup1)
            TextBox1.Focus()
            Exit Sub
        End If

        If Val(TxtConta1.Tag) = 0 Then
            Principal.Mensaje("Ingrese una Cuenta", WinPopup1)
            TxtConta1.Focus()
            Exit Sub
        End If

        PrecioCosto = 0
        PrecioVenta = 0
        CostoDolar = 0
        CostoReal = 0
        Ganancia = 0
        Iva = 0
        movimiento = 0

        ' Worked example: with TotalExentaDebe 100 and DEBE lines totalling 60, TxtMoneda3 shows
        ' 40, so an exempt entry of 50 is rejected. When a row is being edited, CargarLineaDetalle
        ' has already added that row's own amount back into the box.
        If Val(ComboBox1.Tag) = 0 Then
            If CDec(TxtMoneda1.Text) > CDec(TxtMoneda3.Text) Then
                Principal.Mensaje("El importe Exento del Debe no puede ser mayor a la diferencia", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If
            If CDec(TxtMoneda2.Text) > CDec(TxtMoneda4.Text) Then
                Principal.Mensaje("El importe Gravado del Debe no puede ser mayor a la diferencia", WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If
        Else
            If CDec(TxtMoneda1.Text) > CDec(TxtMoneda5.Text) Then
                Principal.Mensaje("El importe Exento del Haber no puede ser mayor a la diferencia", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If
            If CDec(TxtMoneda2.Text) > CDec(TxtMoneda6.Text) Then
                Principal.Mensaje("El importe Gravado del Haber no puede ser mayor a la diferencia", WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If
        End If

        If CDec(TxtMoneda1.Text) = 0 And CDec(TxtMoneda2.Text) = 0 Then
            Principal.Mensaje("Ingrese el importe Exento o Gravado", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If

        ' The same account, tipo de gasto, sucursal and centro may appear only once. The
        ' highlighted row being edited is excluded so it can be saved over itself.
        For i = 0 To dtDetalle.Rows.Count - 1
            If dtDetalle.Rows(i)("CODPLANCUENTA") = TxtConta1.Tag And _
                dtDetalle.Rows(i)("CODTIPOGASTO") = TextBox1.Tag And _
                dtDetalle.Rows(i)("CODSUCURSAL") = Val(TextBox17.Tag) And _
                dtDetalle.Rows(i)("CODCENTRO") = TextBox2.Tag And _
                Not (dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) And i = dgDetalle.CurrentRowIndex) Then

                Principal.Mensaje("La Sucursal, el Tipo de Gasto y la Cuenta  ya pertenece al detalle", WinPopup1)
                TextBox1.Text = ""
                TextBox1.Tag = 0
                Label2.Text = ""
                Label2.Tag = 0
                TxtConta1.ResetText()
                Label6.Text = ""
                TxtMoneda1.Text = ""
                TxtMoneda2.Text = ""
                TextBox1.Focus()
                Exit Sub
            End If
        Next
        ' The combo Tag becomes MOVIMIENTO and the combo text becomes DESMOVIMIENTO.
        MakeDataset(Codigo, Val(TextBox17.Tag), Val(TxtConta1.Tag), TxtConta1.Text, Label6.Text, TxtMoneda1.Text, TxtMoneda2.Text, ComboBox1.Tag, ComboBox1.Text, _
        Val(TextBox1.Tag), TextBox1.Text, TextBox17.Text, Label2.Text, Val(TextBox2.Tag), TextBox2.Text, Label15.Text)


    End Sub

    ''' <summary>
    ''' Clears every entry and resets the movement to DEBE, ready for a new line.
    ''' </summary>
    Private Sub AgregarNuevoDetalle()
        TxtConta1.Reset = True
        TxtConta1.Tag = 0
        Label6.Text = ""
        TextBox1.Text = ""
        TextBox1.Tag = 0
        TextBox17.Text = ""
        TextBox17.Tag = 0
        Label12.Text = ""
        Label2.Text = ""
        Label2.Tag = 0
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        CargarComboBox()
        ComboBox1.Focus()
        TextBox2.Text = ""
        TextBox2.Tag = 0
        Label15.Text = ""
    End Sub
    ''' <summary>
    ''' Each source amount is passed through TxtMoneda1/2's TextoSQL so it is stored with the
    ''' current number of decimals. Every row then goes through MakeDataset, which also recomputes
    ''' the totals.
    ''' </summary>
    Private Sub CargarDetalle(ByVal dt As System.Data.DataTable)
        Dim i As Integer
        Dim ImporteValidate As Decimal

        dtDetalle.Rows.Clear()
        MakeTableDetalle()
        Try
            For i = 0 To dt.Rows.Count - 1
                ImporteValidate = dt.Rows(i)("IMPORTEEXENTA")
                TxtMoneda1.TextoSQL(ImporteValidate)
                ImporteValidate = dt.Rows(i)("IMPORTEGRAVADA")
                TxtMoneda2.TextoSQL(ImporteValidate)
                MakeDataset(dt.Rows(i)("CODCOMPRA"), _
                            dt.Rows(i)("CODSUCURSAL"), _
                            dt.Rows(i)("CODPLANCUENTA"), dt.Rows(i)("NUMPLANCUENTA"), dt.Rows(i)("DESPLANCUENTA"), TxtMoneda1.Text, TxtMoneda2.Text, dt.Rows(i)("MOVIMIENTO"), _
                            dt.Rows(i)("DESMOVIMIENTO"), dt.Rows(i)("CODTIPOGASTO"), dt.Rows(i)("NUMTIPOGASTO"), dt.Rows(i)("NUMSUCURSAL"), dt.Rows(i)("DESTIPOGASTO"), dt.Rows(i)("CODCENTRO"), dt.Rows(i)("NUMCENTRO"), dt.Rows(i)("DESCENTRO"))
            Next
            ' With no source rows MakeDataset never runs, so Totales is called here to fill the
            ' difference boxes from the full totals.
            If dt.Rows.Count = 0 Then
                Totales()
            End If
        Catch ex As Exception
            ' Shows the full exception text. Rows already copied before the error remain in
            ' dtDetalle.
            MsgBox(ex.ToString)
        Finally
            dt.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Deletes only a highlighted row. A row in the Added state, as the rows appended here are,
    ''' leaves the collection at once, so the rows after it move up one index. Any error gives the
    ''' same message as having no row selected.
    ''' </summary>
    Private Sub EliminarLinea()
        Try
            If dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) = False Then
                Principal.Mensaje("Seleccione un Detalle", WinPopup1)
                Exit Sub
            End If
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Delete()
            AgregarNuevoDetalle()
            Totales()
            MostrarDataGrid()
        Catch ex As Exception
            Principal.Mensaje("Seleccione un Detalle", WinPopup1)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the highlighted row into the inputs and recomputes the difference boxes for editing.
    ''' The Sin-incluido sums include every row, this one too. For the row's side, the difference
    ''' shown is the total minus all lines of that side plus this row's amount. Worked example:
    ''' TotalGravadaDebe 500 with DEBE lines of 300 and 200, editing the 200 line, gives 500 - 500 +
    ''' 200 = 200. The two boxes of the other side are set to 0.
    ''' </summary>
    Private Sub CargarLineaDetalle()
        Dim importevalidate As Decimal
        Dim row As Integer

        row = dgDetalle.CurrentRowIndex
        Label7.Tag = dtDetalle.Rows(row)("CODCOMPRA")
        TxtConta1.Tag = dtDetalle.Rows(row)("CODPLANCUENTA")
        TxtConta1.Text = dtDetalle.Rows(row)("NUMPLANCUENTA")
        Label6.Text = dtDetalle.Rows(row)("DESPLANCUENTA")
        importevalidate = dtDetalle.Rows(row)("IMPORTEEXENTA")
        TxtMoneda1.TextoSQL(importevalidate)
        importevalidate = dtDetalle.Rows(row)("IMPORTEGRAVADA")
        TxtMoneda2.TextoSQL(importevalidate)
        ComboBox1.Tag = dtDetalle.Rows(row)("MOVIMIENTO")
        ComboBox1.Text = dtDetalle.Rows(row)("DESMOVIMIENTO")
        TextBox1.Tag = dtDetalle.Rows(row)("CODTIPOGASTO")
        TextBox1.Text = dtDetalle.Rows(row)("NUMTIPOGASTO")
        Label2.Text = dtDetalle.Rows(row)("DESTIPOGASTO")

        TextBox2.Tag = dtDetalle.Rows(row)("CODCENTRO")
        TextBox2.Text = dtDetalle.Rows(row)("NUMCENTRO")
        Label15.Text = dtDetalle.Rows(row)("DESCENTRO")

        TextBox17.Tag = dtDetalle.Rows(row)("CODSUCURSAL")
        TextBox17.Text = dtDetalle.Rows(row)("NUMSUCURSAL")
        ' The sucursal description is fetched again from the database by number, because the row
        ' stores only the sucursal's key and number.
        Label12.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo)

        Dim TotalExentaDebeModificado As Decimal = 0
        Dim TotalGravadaDebeModificado As Decimal = 0
        Dim TotalExentaHaberModificado As Decimal = 0
        Dim TotalGravadaHaberModificado As Decimal = 0

        Dim TotalExentaDebeSinIncluido As Decimal = 0
        Dim TotalGravadaDebeSinIncluido As Decimal = 0
        Dim TotalExentaHaberSinIncluido As Decimal = 0
        Dim TotalGravadaHaberSinIncluido As Decimal = 0

        Dim i As Integer
        For i = 0 To dtDetalle.Rows.Count - 1
            If dtDetalle.Rows(i)("MOVIMIENTO") = 0 Then
                TotalExentaDebeSinIncluido = TotalExentaDebeSinIncluido + CDec(dtDetalle.Rows(i)("IMPORTEEXENTA"))
                TotalGravadaDebeSinIncluido = TotalGravadaDebeSinIncluido + CDec(dtDetalle.Rows(i)("IMPORTEGRAVADA"))
            Else
                TotalExentaHaberSinIncluido = TotalExentaHaberSinIncluido + CDec(dtDetalle.Rows(i)("IMPORTEEXENTA"))
                TotalGravadaHaberSinIncluido = TotalGravadaHaberSinIncluido + CDec(dtDetalle.Rows(i)("IMPORTEGRAVADA"))
            End If
        Next

        If ComboBox1.Tag = 0 Then
            TotalExentaDebeModificado = TotalExentaDebe - TotalExentaDebeSinIncluido + CDec(TxtMoneda1.Text)
            TotalGravadaDebeModificado = TotalGravadaDebe - TotalGravadaDebeSinIncluido + CDec(TxtMoneda2.Text)
        Else
            TotalExentaHaberModificado = TotalExentaHaber - TotalExentaHaberSinIncluido + CDec(TxtMoneda1.Text)
            TotalGravadaHaberModificado = TotalGravadaHaber - TotalGravadaHaberSinIncluido + CDec(TxtMoneda2.Text)
        End If

        TxtMoneda3.TextoSQL(TotalExentaDebeModificado)
        TxtMoneda4.TextoSQL(TotalGravadaDebeModificado)
        TxtMoneda5.TextoSQL(TotalExentaHaberModificado)
        TxtMoneda6.TextoSQL(TotalGravadaHaberModificado)

    End Sub

#End Region

    ''' <summary>
    ''' A mouse click on Agregar adds or saves the line.
    ''' </summary>
    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        AgregarDetalle()
    End Sub

    ''' <summary>
    ''' Eliminar removes the highlighted line.
    ''' </summary>
    Private Sub LinkLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel2.Click
        EliminarLinea()
    End Sub

    ''' <summary>
    ''' Focus reaching the link by keyboard, as Enter in TxtMoneda2 does, adds the line; a mouse
    ''' click adds it in LinkLabel1_Click.
    ''' </summary>
    Private Sub LinkLabel1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.Enter
        If Control.MouseButtons = MouseButtons.None Then
            AgregarDetalle()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Closes with OK only if none of the four difference boxes is above zero. Worked example: a
    ''' taxed DEBE difference of 0.01 keeps the form open and shows the message.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If CDec(TxtMoneda3.Text) > 0 Or CDec(TxtMoneda4.Text) > 0 Or CDec(TxtMoneda5.Text) > 0 Or CDec(TxtMoneda6.Text) > 0 Then
            Dim Mensaje As String = "Existen diferencias"
            Principal.Mensaje(Mensaje, WinPopup1)
            ComboBox1.Focus()
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

#Region "SUBRUTINAS"

    ''' <summary>
    ''' Each difference is the side's total minus the sum of that side's lines. Worked example:
    ''' TotalExentaDebe 100 with DEBE exempt lines of 30 and 20 gives 50 in TxtMoneda3. Any
    ''' MOVIMIENTO other than 0 counts as HABER.
    ''' </summary>
    Private Sub Totales()
        Dim ExentaDebeDiferencia As Decimal = 0
        Dim GravadaDebeDiferencia As Decimal = 0
        Dim ExentaHaberDiferencia As Decimal = 0
        Dim GravadaHaberDiferencia As Decimal = 0

        Dim ExentaMovDebe As Decimal = 0
        Dim GravadaMovDebe As Decimal = 0
        Dim ExentaMovHaber As Decimal = 0
        Dim GravadaMovHaber As Decimal = 0

        Dim i As Integer
        For i = 0 To dtDetalle.Rows.Count - 1
            If dtDetalle.Rows(i)("MOVIMIENTO") = 0 Then
                ExentaMovDebe = ExentaMovDebe + CDec(dtDetalle.Rows(i)("IMPORTEEXENTA"))
                GravadaMovDebe = GravadaMovDebe + CDec(dtDetalle.Rows(i)("IMPORTEGRAVADA"))
            Else
                ExentaMovHaber = ExentaMovHaber + CDec(dtDetalle.Rows(i)("IMPORTEEXENTA"))
                GravadaMovHaber = GravadaMovHaber + CDec(dtDetalle.Rows(i)("IMPORTEGRAVADA"))
            End If
        Next

        ExentaDebeDiferencia = TotalExentaDebe - ExentaMovDebe
        GravadaDebeDiferencia = TotalGravadaDebe - GravadaMovDebe
        ExentaHaberDiferencia = TotalExentaHaber - ExentaMovHaber
        GravadaHaberDiferencia = TotalGravadaHaber - GravadaMovHaber

        TxtMoneda3.TextoSQL(ExentaDebeDiferencia)
        TxtMoneda4.TextoSQL(GravadaDebeDiferencia)
        TxtMoneda5.TextoSQL(ExentaHaberDiferencia)
        TxtMoneda6.TextoSQL(GravadaHaberDiferencia)
    End Sub

    ''' <summary>
    ''' Rebuilds the two choices with DEBE at index 0. The Tag, 0 or 1, is the movement code that
    ''' the rest of the form reads.
    ''' </summary>
    Private Sub CargarComboBox()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("DEBE")
        ComboBox1.Items.Add("HABER")
        ComboBox1.SelectedIndex = 0
        ComboBox1.Tag = 0
    End Sub
#End Region

    ''' <summary>
    ''' The Tag is derived from the text. Choosing HABER also clears the tipo de gasto, which HABER
    ''' lines do not require.
    ''' </summary>
    Private Sub ComboBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Validated
        If ComboBox1.Text = "DEBE" Then
            ComboBox1.Tag = 0
        Else
            ComboBox1.Tag = 1
            TextBox1.Tag = 0
            TextBox1.Text = ""
            Label2.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' An empty box is left alone. An unknown number gets key 0, a message, and key focus back on
    ''' the box.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox17.Text.Length = 0 Then
            Exit Sub
        End If
        TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo)
        If TextBox17.Tag = 0 Then
            Principal.Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
            TextBox17.Focus()
        Else
            Label12.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo)
        End If
    End Sub

    ''' <summary>
    ''' Uses its own set of allowed characters instead of Principal.StringCadena; it includes
    ''' Backspace, Enter, space and the asterisk. Enter moves to the centro box, and the asterisk
    ''' opens the sucursal lookup.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Caracteres As Object
        Caracteres = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"
        If InStr(Caracteres, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    ' The sucursal number and description are read back from the database by the
                    ' chosen key.
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                    Label12.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                Else
                    ' Cancelling the lookup clears the sucursal completely.
                    TextBox17.Tag = 0 : TextBox17.Text = "" : Label12.Text = ""
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up goes to the sucursal box and Down goes to the tipo de gasto box.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to the tipo de gasto. An asterisk searches CENTROCOSTO and fills the key, number
    ''' and description when a choice is returned.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label15.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks the centro de costo number through the shared dependent-code validation and shows any
    ''' message it returns.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptar, TextBox2, Label15, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", Principal.EmpCodigo), WinPopup1)
    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    End Sub
End Class
End Namespace
